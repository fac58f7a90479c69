''' <summary>
''' Keeps up to ten watched callsigns in a ten-row grid, polls a monitor web page in an embedded
''' browser, and flags each watched call logged after its watch start time. Parallel slot arrays
''' indexed 0 to 9 back grid rows 0 to 9 one for one, so Add, delete and Clear All must move arrays
''' and rows together. Polling is a loop around the FormMain.BlDvStationMonitorGo gate: the On
''' button and TimerDvStationMonitorInterval open it, DocumentCompleted closes it, Navigating
''' cancels any load while it is closed, and TimerDvStationMonitor scans the page and reloads it
''' while it is open. A hit makes TimerBlink flash the row, and Select or a double-click passes the
''' found call to FormMain's UR box. The call list and per-slot switches are read from a settings
''' file at load and written back on every close, which only hides the dialog.
''' </summary>
Public Class DialogDvStationWatcher
    ''' <summary>
    ''' An upper bound of STATION_WATCHER_ARRAY = 9 gives indexes 0 to 9: ten slots, matching the
    ''' ten grid rows.
    ''' </summary>
    Dim strWatchDateTimeHit(STATION_WATCHER_ARRAY) As String
    ''' <summary>
    ''' Per-slot copies of the latest hit's RPT2, RPT1 and UR fields, filled by
    ''' TimerDvStationMonitor_Tick and shown in grid columns 6, 5 and 4.
    ''' </summary>
    Dim strWatchRpt2Call(STATION_WATCHER_ARRAY) As String
    Dim strWatchRpt1Call(STATION_WATCHER_ARRAY) As String
    Dim strWatchUrCall(STATION_WATCHER_ARRAY) As String
    ''' <summary>
    ''' Watched callsign per slot, uppercase as typed into Add or as read from the file. Slots are
    ''' packed from 0: delete shifts later slots down, and load and the check-all box stop at the
    ''' first empty one. Empty and Nothing both count as no call, since VB string comparison treats
    ''' Nothing as an empty string.
    ''' </summary>
    Dim strWatchMyCall(STATION_WATCHER_ARRAY) As String
    ''' <summary>
    ''' Per-slot watch switch mirroring the grid's column 1 checkbox; TimerDvStationMonitor_Tick
    ''' searches only slots where it is True, and TimerBlink flashes only those.
    ''' </summary>
    Dim BlWatchMyCall(STATION_WATCHER_ARRAY) As Boolean
    ''' <summary>
    ''' Holds -1 when no hit is pending, as every slot does at first; any other value is used by
    ''' TimerBlink_Tick as the grid row whose HIT! cell flashes.
    ''' </summary>
    Dim intWatchMyCallHit() As Integer = {-1, -1, -1, -1, -1, -1, -1, -1, -1, -1}
    Private Const STATION_WATCHER_ARRAY As Integer = 9
    ''' <summary>
    ''' Per-slot time after which a page row counts as a hit. On sets it to Date.Now for ticked
    ''' rows, Add and the check-all box set it while On is selected, and TimerBlink sets it when a
    ''' flash sequence ends. Delete and Clear All set it to Nothing, which for a DateTime is
    ''' DateTime.MinValue, so a slot never given a start treats any dated row for its call as new.
    ''' </summary>
    Dim dtWatchDateTimeStart(STATION_WATCHER_ARRAY) As DateTime

    ''' <summary>
    ''' Appended to Application.StartupPath, which has no trailing separator, so the leading
    ''' backslash puts the file in the program's folder.
    ''' </summary>
    Private Const StrSaveDvWatcherCallOptionPath As String = "\dvwatchercall.ini"
    ''' <summary>
    ''' Twenty lines, two per slot. The save buffer is dimensioned 0 to 20 and used from index 1,
    ''' leaving index 0 empty.
    ''' </summary>
    Private Const OPTION_DV_WATCHERCALL_MAX As Integer = 20

    ''' <summary>
    ''' Staging copies between the slot arrays and the file: PlSaveDvWatcherCall fills them before
    ''' writing and PlLoadDvWatcherCall while reading. Slot n, counting from 1, uses
    ''' StrOptionDvWatcherCall followed by n.
    ''' </summary>
    Private StrOptionDvWatcherCall1 As String
    Private StrOptionDvWatcherCall2 As String
    Private StrOptionDvWatcherCall3 As String
    Private StrOptionDvWatcherCall4 As String
    Private StrOptionDvWatcherCall5 As String
    Private StrOptionDvWatcherCall6 As String
    Private StrOptionDvWatcherCall7 As String
    Private StrOptionDvWatcherCall8 As String
    Private StrOptionDvWatcherCall9 As String
    Private StrOptionDvWatcherCall10 As String
    ''' <summary>
    ''' Slot switches kept as "1" or "0" strings, the form they take in the file.
    ''' </summary>
    Private StrOptionDvWatcherCallOnOff1 As String
    Private StrOptionDvWatcherCallOnOff2 As String
    Private StrOptionDvWatcherCallOnOff3 As String
    Private StrOptionDvWatcherCallOnOff4 As String
    Private StrOptionDvWatcherCallOnOff5 As String
    Private StrOptionDvWatcherCallOnOff6 As String
    Private StrOptionDvWatcherCallOnOff7 As String
    Private StrOptionDvWatcherCallOnOff8 As String
    Private StrOptionDvWatcherCallOnOff9 As String
    Private StrOptionDvWatcherCallOnOff10 As String

    Private Const OPTION_DVWATCHERCALL1_1 As Integer = 1
    Private Const OPTION_DVWATCHERCALL1_2 As Integer = 2
    Private Const OPTION_DVWATCHERCALL2_1 As Integer = 3
    Private Const OPTION_DVWATCHERCALL2_2 As Integer = 4
    Private Const OPTION_DVWATCHERCALL3_1 As Integer = 5
    Private Const OPTION_DVWATCHERCALL3_2 As Integer = 6
    Private Const OPTION_DVWATCHERCALL4_1 As Integer = 7
    Private Const OPTION_DVWATCHERCALL4_2 As Integer = 8
    Private Const OPTION_DVWATCHERCALL5_1 As Integer = 9
    Private Const OPTION_DVWATCHERCALL5_2 As Integer = 10
    Private Const OPTION_DVWATCHERCALL6_1 As Integer = 11
    Private Const OPTION_DVWATCHERCALL6_2 As Integer = 12
    Private Const OPTION_DVWATCHERCALL7_1 As Integer = 13
    Private Const OPTION_DVWATCHERCALL7_2 As Integer = 14
    Private Const OPTION_DVWATCHERCALL8_1 As Integer = 15
    Private Const OPTION_DVWATCHERCALL8_2 As Integer = 16
    Private Const OPTION_DVWATCHERCALL9_1 As Integer = 17
    Private Const OPTION_DVWATCHERCALL9_2 As Integer = 18
    Private Const OPTION_DVWATCHERCALL10_1 As Integer = 19
    Private Const OPTION_DVWATCHERCALL10_2 As Integer = 20

    ''' <summary>
    ''' Per-slot text handed to the main window by Select or by double-clicking My Call. It is
    ''' shifted and cleared along with the other slot arrays on delete and Clear All.
    ''' </summary>
    Dim strSearchResultMyCall(STATION_WATCHER_ARRAY) As String

    ''' <summary>
    ''' The monitor timer's handler has no Handles clause, so it is attached here once the designer
    ''' components exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler TimerDvStationMonitor.Tick, AddressOf TimerDvStationMonitor_Tick
    End Sub

    ''' <summary>
    ''' Writes all ten slots to the settings file and then hides the dialog. It runs on every close
    ''' request and on the Close button, so the file holds the slots as they were at the last close.
    ''' Hit details, watch start times and the On/Off choice are not written.
    ''' </summary>
    Public Sub PlSaveDvWatcherCall()
        Dim StrSaveDvWatcherCall(OPTION_DV_WATCHERCALL_MAX) As String

        ' Empty slots copy Nothing, which concatenates as an empty value and gives lines such as
        ' DVWATCHERCALL7= that PlLoadDvWatcherCall treats as the end of the list.
        StrOptionDvWatcherCall1 = strWatchMyCall(0)
        StrOptionDvWatcherCall2 = strWatchMyCall(1)
        StrOptionDvWatcherCall3 = strWatchMyCall(2)
        StrOptionDvWatcherCall4 = strWatchMyCall(3)
        StrOptionDvWatcherCall5 = strWatchMyCall(4)
        StrOptionDvWatcherCall6 = strWatchMyCall(5)
        StrOptionDvWatcherCall7 = strWatchMyCall(6)
        StrOptionDvWatcherCall8 = strWatchMyCall(7)
        StrOptionDvWatcherCall9 = strWatchMyCall(8)
        StrOptionDvWatcherCall10 = strWatchMyCall(9)

        ' Any state other than True, an unticked row included, is saved as "0".
        If BlWatchMyCall(0) = True Then
            StrOptionDvWatcherCallOnOff1 = "1"
        Else
            StrOptionDvWatcherCallOnOff1 = "0"
        End If

        If BlWatchMyCall(1) = True Then
            StrOptionDvWatcherCallOnOff2 = "1"
        Else
            StrOptionDvWatcherCallOnOff2 = "0"
        End If

        If BlWatchMyCall(2) = True Then
            StrOptionDvWatcherCallOnOff3 = "1"
        Else
            StrOptionDvWatcherCallOnOff3 = "0"
        End If

        If BlWatchMyCall(3) = True Then
            StrOptionDvWatcherCallOnOff4 = "1"
        Else
            StrOptionDvWatcherCallOnOff4 = "0"
        End If

        If BlWatchMyCall(4) = True Then
            StrOptionDvWatcherCallOnOff5 = "1"
        Else
            StrOptionDvWatcherCallOnOff5 = "0"
        End If

        If BlWatchMyCall(5) = True Then
            StrOptionDvWatcherCallOnOff6 = "1"
        Else
            StrOptionDvWatcherCallOnOff6 = "0"
        End If

        If BlWatchMyCall(6) = True Then
            StrOptionDvWatcherCallOnOff7 = "1"
        Else
            StrOptionDvWatcherCallOnOff7 = "0"
        End If

        If BlWatchMyCall(7) = True Then
            StrOptionDvWatcherCallOnOff8 = "1"
        Else
            StrOptionDvWatcherCallOnOff8 = "0"
        End If

        If BlWatchMyCall(8) = True Then
            StrOptionDvWatcherCallOnOff9 = "1"
        Else
            StrOptionDvWatcherCallOnOff9 = "0"
        End If

        If BlWatchMyCall(9) = True Then
            StrOptionDvWatcherCallOnOff10 = "1"
        Else
            StrOptionDvWatcherCallOnOff10 = "0"
        End If

        ' The lines below are appended, so the old file has to go first; otherwise the new lines
        ' would follow the old ones and the loader, reading positions 1 to 20, would see the old
        ' set. Any exception here is shown in a message box and saving carries on.
        Try
            My.Computer.FileSystem.DeleteFile(Application.StartupPath & StrSaveDvWatcherCallOptionPath)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Each pass picks the key for one line position and appends it, so line order matches the
        ' OPTION_DVWATCHERCALL constants that the loader uses.
        For intIndex = 1 To OPTION_DV_WATCHERCALL_MAX
            Select Case intIndex
                Case OPTION_DVWATCHERCALL1_1
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALL1=" & StrOptionDvWatcherCall1

                Case OPTION_DVWATCHERCALL1_2
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALLON1=" & StrOptionDvWatcherCallOnOff1

                Case OPTION_DVWATCHERCALL2_1
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALL2=" & StrOptionDvWatcherCall2

                Case OPTION_DVWATCHERCALL2_2
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALLON2=" & StrOptionDvWatcherCallOnOff2

                Case OPTION_DVWATCHERCALL3_1
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALL3=" & StrOptionDvWatcherCall3

                Case OPTION_DVWATCHERCALL3_2
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALLON3=" & StrOptionDvWatcherCallOnOff3

                Case OPTION_DVWATCHERCALL4_1
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALL4=" & StrOptionDvWatcherCall4

                Case OPTION_DVWATCHERCALL4_2
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALLON4=" & StrOptionDvWatcherCallOnOff4

                Case OPTION_DVWATCHERCALL5_1
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALL5=" & StrOptionDvWatcherCall5

                Case OPTION_DVWATCHERCALL5_2
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALLON5=" & StrOptionDvWatcherCallOnOff5

                Case OPTION_DVWATCHERCALL6_1
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALL6=" & StrOptionDvWatcherCall6

                Case OPTION_DVWATCHERCALL6_2
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALLON6=" & StrOptionDvWatcherCallOnOff6

                Case OPTION_DVWATCHERCALL7_1
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALL7=" & StrOptionDvWatcherCall7

                Case OPTION_DVWATCHERCALL7_2
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALLON7=" & StrOptionDvWatcherCallOnOff7

                Case OPTION_DVWATCHERCALL8_1
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALL8=" & StrOptionDvWatcherCall8

                Case OPTION_DVWATCHERCALL8_2
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALLON8=" & StrOptionDvWatcherCallOnOff8

                Case OPTION_DVWATCHERCALL9_1
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALL9=" & StrOptionDvWatcherCall9

                Case OPTION_DVWATCHERCALL9_2
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALLON9=" & StrOptionDvWatcherCallOnOff9

                Case OPTION_DVWATCHERCALL10_1
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALL10=" & StrOptionDvWatcherCall10

                Case OPTION_DVWATCHERCALL10_2
                    StrSaveDvWatcherCall(intIndex) = "DVWATCHERCALLON10=" & StrOptionDvWatcherCallOnOff10
            End Select

            Try
                ' Append mode creates the file on the first line. Each line ends in CRLF, which
                ' IO.File.ReadAllLines splits on. A failure on one line is reported and the loop
                ' moves on, so one persistent problem can bring up to twenty message boxes.
                My.Computer.FileSystem.WriteAllText(Application.StartupPath & StrSaveDvWatcherCallOptionPath, StrSaveDvWatcherCall(intIndex) & vbCrLf, True)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Next
        ' The dialog is hidden, not disposed, so its slot arrays and running timers are still
        ' there when it is shown again.
        Me.Visible = False

    End Sub

    ''' <summary>
    ''' Fills the grid and slot arrays from the settings file. Load calls it once, after the ten
    ''' grid rows exist, which the Rows(n) indexing below needs. Lines are taken by position, not by
    ''' key, so the first line is slot 1's call whatever key it carries.
    ''' </summary>
    Public Sub PlLoadDvWatcherCall()
        Dim StrLoadDvWatcherCallOption As String()
        Dim StrLoadDvWatcherCallOptionTmp As String()
        Dim intStr As Integer
        Dim intIndex As Integer

        Try
            ' A missing file is created empty and loading stops with all slots blank; other read
            ' errors are not caught here.
            StrLoadDvWatcherCallOption = IO.File.ReadAllLines(Application.StartupPath & StrSaveDvWatcherCallOptionPath)
        Catch ex As IO.FileNotFoundException
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & StrSaveDvWatcherCallOptionPath, "", False)
            Exit Sub
        End Try


        ' Indexes 1 to 20 hold one value per line; index 0 is unused.
        ReDim StrLoadDvWatcherCallOptionTmp(OPTION_DV_WATCHERCALL_MAX)

        intIndex = 1
        ' intIndex counts lines from 1, matching the positions written by PlSaveDvWatcherCall.
        For Each datLine As String In StrLoadDvWatcherCallOption
            StrLoadDvWatcherCallOptionTmp(intIndex) = datLine
            ' InStr gives the 1-based position of the first "=", or 0 when there is none. Mid from
            ' that position plus one keeps the text after it, so "DVWATCHERCALL1=ABC" yields
            ' "ABC", while a line without "=" gives Mid from 1, the whole line.
            intStr = InStr(StrLoadDvWatcherCallOptionTmp(intIndex), "=")
            StrLoadDvWatcherCallOptionTmp(intIndex) = Mid(StrLoadDvWatcherCallOptionTmp(intIndex), intStr + 1)

            ' An empty value ends the whole load, not just this line. Saving writes packed slots
            ' in order, so the first empty call marks the end of the list and the slots after it
            ' stay blank.
            If StrLoadDvWatcherCallOptionTmp(intIndex) = "" Then
                Exit Sub
            End If

            ' Odd positions carry a call and fill grid row (position - 1) / 2; even positions
            ' carry that slot's switch.
            Select Case intIndex
                Case OPTION_DVWATCHERCALL1_1
                    If StrLoadDvWatcherCallOptionTmp(intIndex) <> "" Then
                        StrOptionDvWatcherCall1 = StrLoadDvWatcherCallOptionTmp(intIndex)
                        ' As in Add: column 0 shows "Delete", column 3 the call, and column 1 is
                        ' unlocked so the row's switch can be ticked.
                        DataGridViewDvStationWatcher.Rows(0).Cells(0).Value = "Delete"
                        DataGridViewDvStationWatcher.Rows(0).Cells(3).Value = StrOptionDvWatcherCall1
                        strWatchMyCall(0) = StrOptionDvWatcherCall1
                        DataGridViewDvStationWatcher.Rows(0).Cells(1).ReadOnly = False
                    End If

                ' Only "1" ticks the grid checkbox; "0" turns the slot off but leaves the cell as
                ' it was, and any other value changes nothing.
                Case OPTION_DVWATCHERCALL1_2
                    StrOptionDvWatcherCallOnOff1 = StrLoadDvWatcherCallOptionTmp(intIndex)

                    If StrOptionDvWatcherCallOnOff1 = "1" Then
                        DataGridViewDvStationWatcher.Rows(0).Cells(1).Value = True
                        BlWatchMyCall(0) = True
                    ElseIf StrOptionDvWatcherCallOnOff1 = "0" Then
                        BlWatchMyCall(0) = False
                    End If

                Case OPTION_DVWATCHERCALL2_1
                    If StrLoadDvWatcherCallOptionTmp(intIndex) <> "" Then
                        StrOptionDvWatcherCall2 = StrLoadDvWatcherCallOptionTmp(intIndex)
                        DataGridViewDvStationWatcher.Rows(1).Cells(0).Value = "Delete"
                        DataGridViewDvStationWatcher.Rows(1).Cells(3).Value = StrOptionDvWatcherCall2
                        strWatchMyCall(1) = StrOptionDvWatcherCall2
                        DataGridViewDvStationWatcher.Rows(1).Cells(1).ReadOnly = False

                    End If

                Case OPTION_DVWATCHERCALL2_2
                    StrOptionDvWatcherCallOnOff2 = StrLoadDvWatcherCallOptionTmp(intIndex)

                    If StrOptionDvWatcherCallOnOff2 = "1" Then
                        DataGridViewDvStationWatcher.Rows(1).Cells(1).Value = True
                        BlWatchMyCall(1) = True
                    ElseIf StrOptionDvWatcherCallOnOff2 = "0" Then
                        BlWatchMyCall(1) = False
                    End If

                Case OPTION_DVWATCHERCALL3_1
                    If StrLoadDvWatcherCallOptionTmp(intIndex) <> "" Then
                        StrOptionDvWatcherCall3 = StrLoadDvWatcherCallOptionTmp(intIndex)
                        DataGridViewDvStationWatcher.Rows(2).Cells(0).Value = "Delete"
                        DataGridViewDvStationWatcher.Rows(2).Cells(3).Value = StrOptionDvWatcherCall3
                        strWatchMyCall(2) = StrOptionDvWatcherCall3
                        DataGridViewDvStationWatcher.Rows(2).Cells(1).ReadOnly = False

                    End If

                Case OPTION_DVWATCHERCALL3_2
                    StrOptionDvWatcherCallOnOff3 = StrLoadDvWatcherCallOptionTmp(intIndex)

                    If StrOptionDvWatcherCallOnOff3 = "1" Then
                        DataGridViewDvStationWatcher.Rows(2).Cells(1).Value = True
                        BlWatchMyCall(2) = True
                    ElseIf StrOptionDvWatcherCallOnOff3 = "0" Then
                        BlWatchMyCall(2) = False
                    End If

                Case OPTION_DVWATCHERCALL4_1
                    If StrLoadDvWatcherCallOptionTmp(intIndex) <> "" Then
                        StrOptionDvWatcherCall4 = StrLoadDvWatcherCallOptionTmp(intIndex)
                        DataGridViewDvStationWatcher.Rows(3).Cells(0).Value = "Delete"
                        DataGridViewDvStationWatcher.Rows(3).Cells(3).Value = StrOptionDvWatcherCall4
                        strWatchMyCall(3) = StrOptionDvWatcherCall4
                        DataGridViewDvStationWatcher.Rows(3).Cells(1).ReadOnly = False

                    End If

                Case OPTION_DVWATCHERCALL4_2
                    StrOptionDvWatcherCallOnOff4 = StrLoadDvWatcherCallOptionTmp(intIndex)

                    If StrOptionDvWatcherCallOnOff4 = "1" Then
                        DataGridViewDvStationWatcher.Rows(3).Cells(1).Value = True
                        BlWatchMyCall(3) = True
                    ElseIf StrOptionDvWatcherCallOnOff4 = "0" Then
                        BlWatchMyCall(3) = False
                    End If

                Case OPTION_DVWATCHERCALL5_1
                    If StrLoadDvWatcherCallOptionTmp(intIndex) <> "" Then
                        StrOptionDvWatcherCall5 = StrLoadDvWatcherCallOptionTmp(intIndex)
                        DataGridViewDvStationWatcher.Rows(4).Cells(0).Value = "Delete"
                        DataGridViewDvStationWatcher.Rows(4).Cells(3).Value = StrOptionDvWatcherCall5
                        strWatchMyCall(4) = StrOptionDvWatcherCall5
                        DataGridViewDvStationWatcher.Rows(4).Cells(1).ReadOnly = False

                    End If

                Case OPTION_DVWATCHERCALL5_2
                    StrOptionDvWatcherCallOnOff5 = StrLoadDvWatcherCallOptionTmp(intIndex)

                    If StrOptionDvWatcherCallOnOff5 = "1" Then
                        DataGridViewDvStationWatcher.Rows(4).Cells(1).Value = True
                        BlWatchMyCall(4) = True
                    ElseIf StrOptionDvWatcherCallOnOff5 = "0" Then
                        BlWatchMyCall(4) = False
                    End If

                Case OPTION_DVWATCHERCALL6_1
                    If StrLoadDvWatcherCallOptionTmp(intIndex) <> "" Then
                        StrOptionDvWatcherCall6 = StrLoadDvWatcherCallOptionTmp(intIndex)
                        DataGridViewDvStationWatcher.Rows(5).Cells(0).Value = "Delete"
                        DataGridViewDvStationWatcher.Rows(5).Cells(3).Value = StrOptionDvWatcherCall6
                        strWatchMyCall(5) = StrOptionDvWatcherCall6
                        DataGridViewDvStationWatcher.Rows(5).Cells(1).ReadOnly = False

                    End If

                Case OPTION_DVWATCHERCALL6_2
                    StrOptionDvWatcherCallOnOff6 = StrLoadDvWatcherCallOptionTmp(intIndex)

                    If StrOptionDvWatcherCallOnOff6 = "1" Then
                        DataGridViewDvStationWatcher.Rows(5).Cells(1).Value = True
                        BlWatchMyCall(5) = True
                    ElseIf StrOptionDvWatcherCallOnOff6 = "0" Then
                        BlWatchMyCall(5) = False
                    End If

                Case OPTION_DVWATCHERCALL7_1
                    If StrLoadDvWatcherCallOptionTmp(intIndex) <> "" Then
                        StrOptionDvWatcherCall7 = StrLoadDvWatcherCallOptionTmp(intIndex)
                        DataGridViewDvStationWatcher.Rows(6).Cells(0).Value = "Delete"
                        DataGridViewDvStationWatcher.Rows(6).Cells(3).Value = StrOptionDvWatcherCall7
                        strWatchMyCall(6) = StrOptionDvWatcherCall7
                        DataGridViewDvStationWatcher.Rows(6).Cells(1).ReadOnly = False

                    End If

                Case OPTION_DVWATCHERCALL7_2
                    StrOptionDvWatcherCallOnOff7 = StrLoadDvWatcherCallOptionTmp(intIndex)

                    If StrOptionDvWatcherCallOnOff7 = "1" Then
                        DataGridViewDvStationWatcher.Rows(6).Cells(1).Value = True
                        BlWatchMyCall(6) = True
                    ElseIf StrOptionDvWatcherCallOnOff7 = "0" Then
                        BlWatchMyCall(6) = False
                    End If

                Case OPTION_DVWATCHERCALL8_1
                    If StrLoadDvWatcherCallOptionTmp(intIndex) <> "" Then
                        StrOptionDvWatcherCall8 = StrLoadDvWatcherCallOptionTmp(intIndex)
                        DataGridViewDvStationWatcher.Rows(7).Cells(0).Value = "Delete"
                        DataGridViewDvStationWatcher.Rows(7).Cells(3).Value = StrOptionDvWatcherCall8
                        strWatchMyCall(7) = StrOptionDvWatcherCall8
                        DataGridViewDvStationWatcher.Rows(7).Cells(1).ReadOnly = False

                    End If

                Case OPTION_DVWATCHERCALL8_2
                    StrOptionDvWatcherCallOnOff8 = StrLoadDvWatcherCallOptionTmp(intIndex)

                    If StrOptionDvWatcherCallOnOff8 = "1" Then
                        DataGridViewDvStationWatcher.Rows(7).Cells(1).Value = True
                        BlWatchMyCall(7) = True
                    ElseIf StrOptionDvWatcherCallOnOff8 = "0" Then
                        BlWatchMyCall(7) = False
                    End If

                Case OPTION_DVWATCHERCALL9_1
                    If StrLoadDvWatcherCallOptionTmp(intIndex) <> "" Then
                        StrOptionDvWatcherCall9 = StrLoadDvWatcherCallOptionTmp(intIndex)
                        DataGridViewDvStationWatcher.Rows(8).Cells(0).Value = "Delete"
                        DataGridViewDvStationWatcher.Rows(8).Cells(3).Value = StrOptionDvWatcherCall9
                        strWatchMyCall(8) = StrOptionDvWatcherCall9
                        DataGridViewDvStationWatcher.Rows(8).Cells(1).ReadOnly = False

                    End If

                Case OPTION_DVWATCHERCALL9_2
                    StrOptionDvWatcherCallOnOff9 = StrLoadDvWatcherCallOptionTmp(intIndex)

                    If StrOptionDvWatcherCallOnOff9 = "1" Then
                        DataGridViewDvStationWatcher.Rows(8).Cells(1).Value = True
                        BlWatchMyCall(8) = True
                    ElseIf StrOptionDvWatcherCallOnOff9 = "0" Then
                        BlWatchMyCall(8) = False
                    End If

                Case OPTION_DVWATCHERCALL10_1
                    If StrLoadDvWatcherCallOptionTmp(intIndex) <> "" Then
                        StrOptionDvWatcherCall10 = StrLoadDvWatcherCallOptionTmp(intIndex)
                        DataGridViewDvStationWatcher.Rows(9).Cells(0).Value = "Delete"
                        DataGridViewDvStationWatcher.Rows(9).Cells(3).Value = StrOptionDvWatcherCall10
                        strWatchMyCall(9) = StrOptionDvWatcherCall10
                        DataGridViewDvStationWatcher.Rows(9).Cells(1).ReadOnly = False

                    End If

                Case OPTION_DVWATCHERCALL10_2
                    StrOptionDvWatcherCallOnOff10 = StrLoadDvWatcherCallOptionTmp(intIndex)

                    If StrOptionDvWatcherCallOnOff10 = "1" Then
                        DataGridViewDvStationWatcher.Rows(9).Cells(1).Value = True
                        BlWatchMyCall(9) = True
                    ElseIf StrOptionDvWatcherCallOnOff10 = "0" Then
                        BlWatchMyCall(9) = False
                    End If
            End Select
            intIndex = intIndex + 1

            ' The file may hold more than twenty lines; stopping after position 20 keeps writes
            ' inside the 0 to 20 buffer, which a twenty-first line would overrun.
            If intIndex = 21 Then
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs after each page load that the gate let through.
    ''' </summary>
    Private Sub WebBrowserDvStationMonitor_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowserDvStationMonitor.DocumentCompleted
        ' Checking Enabled first means only the first completed page, or the first after Off,
        ' turns the scan timer on; later completions leave it running as it is.
        If TimerDvStationMonitor.Enabled = False Then
            TimerDvStationMonitor.Enabled = True
        End If
        ' A load let through closes the gate; TimerDvStationMonitorInterval opens it again for the
        ' next load. After Off the gate is already closed and stays so.
        If FormMain.BlDvStationMonitorGo = True Then
            FormMain.BlDvStationMonitorGo = False
            TimerDvStationMonitorInterval.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Every navigation, links followed inside the page included, is cancelled while the gate is
    ''' closed, so the page is fetched only by the Navigate calls made after the gate has opened.
    ''' </summary>
    Private Sub WebBrowserDvStationMonitor_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowserDvStationMonitor.Navigating
        If FormMain.BlDvStationMonitorGo = False Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Looks up each watched call that is switched on in the loaded monitor page. Table row cells
    ''' are read by position as My, UR, RPT1, RPT2 and date/time, the order of grid columns 3 to 7.
    ''' A row for the call dated after the slot's watch start is a hit: it fills the slot's UR, R1,
    ''' R2 and date cells and strSearchResultMyCall, and TimerBlink flashes the slot's HIT! cell.
    ''' </summary>
    Private Sub TimerDvStationMonitor_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim colWebRows As HtmlElementCollection
        Dim colWebCells As HtmlElementCollection
        Dim strMyCall As String
        Dim intIndex As Integer
        Dim intI As Integer

        ' No page loaded, or no browser engine, leaves everything as it is.
        If WebBrowserDvStationMonitor.Document Is Nothing Then Exit Sub

        ' TR elements across the whole document are taken, header and other rows included; these
        ' are kept out only by the call comparison or by throwing in the Try below.
        colWebRows = WebBrowserDvStationMonitor.Document.GetElementsByTagName("TR")

        For intIndex = 0 To STATION_WATCHER_ARRAY
            ' A slot is searched only when switched on and holding a call; Nothing and "" both
            ' fail the <> Nothing test.
            If BlWatchMyCall(intIndex) = True And strWatchMyCall(intIndex) <> Nothing Then
                ' The page lists the newest first, so the first matching row is the latest one.
                For intI = 0 To colWebRows.Count - 1
                    ' TD cells of this row only, so positions 0 to 4 count within the row.
                    colWebCells = colWebRows(intI).GetElementsByTagName("TD")
                    ' A row that throws, for example one with fewer than five cells or no date in
                    ' the fifth, is skipped.
                    Try
                        ' A suffix such as "/ID51" is dropped before comparing.
                        strMyCall = Trim(Split(colWebCells(0).InnerText, "/")(0))
                        ' And evaluates both sides, so CDate parses the fifth cell on every row,
                        ' matching or not, using the current culture. Only strictly later times
                        ' are hits; a row stamped exactly at the watch start is not.
                        If strMyCall = strWatchMyCall(intIndex) And CDate(colWebCells(4).InnerText) > dtWatchDateTimeStart(intIndex) Then
                            ' The suffix-stripped call equals the watched call here; Select and
                            ' double-click take its being set as the sign that the slot has had a
                            ' hit.
                            strSearchResultMyCall(intIndex) = strMyCall
                            strWatchUrCall(intIndex) = Trim(colWebCells(1).InnerText)
                            strWatchRpt1Call(intIndex) = Trim(colWebCells(2).InnerText)
                            strWatchRpt2Call(intIndex) = Trim(colWebCells(3).InnerText)
                            strWatchDateTimeHit(intIndex) = Trim(colWebCells(4).InnerText)

                            ' Columns 4 to 7 show UR, RPT1, RPT2 and the date of the hit, and keep
                            ' them until the slot is deleted or a later hit overwrites them.
                            DataGridViewDvStationWatcher.Rows(intIndex).Cells(4).Value = strWatchUrCall(intIndex)
                            DataGridViewDvStationWatcher.Rows(intIndex).Cells(5).Value = strWatchRpt1Call(intIndex)
                            DataGridViewDvStationWatcher.Rows(intIndex).Cells(6).Value = strWatchRpt2Call(intIndex)
                            DataGridViewDvStationWatcher.Rows(intIndex).Cells(7).Value = strWatchDateTimeHit(intIndex)

                            ' Slot i backs grid row i. TimerBlink restarts the watch time when the
                            ' flashing ends, so the same row is not a hit again.
                            intWatchMyCallHit(intIndex) = intIndex
                            ' Enabling TimerBlink while it already runs changes nothing; one timer
                            ' serves every slot with a pending hit.
                            TimerBlink.Enabled = True
                            Exit For
                        End If
                    Catch
                    End Try
                Next
            End If
        Next

        ' Loads the page again once TimerDvStationMonitorInterval has opened the gate.
        If FormMain.BlDvStationMonitorGo = True Then
            WebBrowserDvStationMonitor.Navigate("http://log.d-star.info/usr/monitor.html")
        End If
    End Sub

    ''' <summary>
    ''' The first DocumentCompleted enables this timer and leaves it running, and each tick reopens
    ''' the gate. The next TimerDvStationMonitor tick then reloads the page, whose completion closes
    ''' the gate again, so these ticks pace the reloads.
    ''' </summary>
    Private Sub TimerDvStationMonitorInterval_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerDvStationMonitorInterval.Tick
        If FormMain.BlDvStationMonitorGo = False Then
            FormMain.BlDvStationMonitorGo = True
        End If
    End Sub
#Region " Close Form "
    ''' <summary>
    ''' Cancelling keeps the form and its timers alive; PlSaveDvWatcherCall then saves and hides it.
    ''' Every close request saves the file and only hides the dialog.
    ''' </summary>
    Private Sub DialogDvStationWatcher_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True
        PlSaveDvWatcherCall()
    End Sub
#End Region

#Region " Load Form for All Option "
    ''' <summary>
    ''' Ten blank rows are added first, one per slot, because PlLoadDvWatcherCall and all later code
    ''' address Rows(0) to Rows(9) directly. The Do...Loop While runs for intIndex 0 to 9 and its
    ''' test fails at 10.
    ''' </summary>
    Private Sub DialogDvStationWatcher_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intIndex As Integer = 0

        Do
            DataGridViewDvStationWatcher.Rows.Add()
            intIndex += 1
        Loop While intIndex <= STATION_WATCHER_ARRAY

        ' Column 2 holds the HIT! image set by TimerBlink; a NullValue of Nothing keeps its empty
        ' cells blank.
        DataGridViewDvStationWatcher.Columns(2).DefaultCellStyle.NullValue = Nothing

        PlLoadDvWatcherCall()
    End Sub
#End Region

#Region " Sort Station Watcher Call "
    ''' <summary>
    ''' A click on column 0 of any row deletes that slot: the slot arrays after it move down one
    ''' place and the grid row is removed, so slot i and grid row i stay paired.
    ''' </summary>
    Private Sub DataGridViewDvStationWatcher_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewDvStationWatcher.CellClick
        Dim intEndRow As Integer

        If e.ColumnIndex = 0 And e.RowIndex >= 0 Then   'Is it Delete field?
            'Get the Last Row to sort and slide the Array
            For intIndex = 0 To STATION_WATCHER_ARRAY
                ' Every empty slot overwrites intEndRow with its index minus one, so the last pass
                ' decides: intEndRow is 9 when slot 9 holds a call and 8 otherwise, however many
                ' slots are filled.
                If strWatchMyCall(intIndex) <> Nothing And intIndex = STATION_WATCHER_ARRAY Then
                    intEndRow = STATION_WATCHER_ARRAY
                ElseIf strWatchMyCall(intIndex) = Nothing Then
                    intEndRow = intIndex - 1
                End If
            Next

            ' Example: calls in slots 0 to 3 and row 1 deleted. Slots 2 to 8 move down into 1 to
            ' 7, and slot 8 is cleared, matching the grid rows that move up below. With all ten
            ' filled, intEndRow is 9: slots 2 to 9 move down and slot 9 is cleared.
            If e.RowIndex < intEndRow Then
                ' Each slot from the clicked one up to intEndRow - 1 takes the next slot's data,
                ' overwriting the deleted slot.
                For intIndex = e.RowIndex To intEndRow - 1
                    BlWatchMyCall(intIndex) = BlWatchMyCall(intIndex + 1)
                    strWatchMyCall(intIndex) = strWatchMyCall(intIndex + 1)
                    strWatchUrCall(intIndex) = strWatchUrCall(intIndex + 1)
                    strWatchRpt1Call(intIndex) = strWatchRpt1Call(intIndex + 1)
                    strWatchRpt2Call(intIndex) = strWatchRpt2Call(intIndex + 1)
                    strWatchDateTimeHit(intIndex) = strWatchDateTimeHit(intIndex + 1)
                    dtWatchDateTimeStart(intIndex) = dtWatchDateTimeStart(intIndex + 1)

                    strSearchResultMyCall(intIndex) = strSearchResultMyCall(intIndex + 1)
                Next

                ' The top slot of the moved range now duplicates the one below it, so it is
                ' cleared. Setting the DateTime start to Nothing stores DateTime.MinValue.
                BlWatchMyCall(intEndRow) = False
                strWatchMyCall(intEndRow) = Nothing
                strWatchUrCall(intEndRow) = Nothing
                strWatchRpt1Call(intEndRow) = Nothing
                strWatchRpt2Call(intEndRow) = Nothing
                strWatchDateTimeHit(intEndRow) = Nothing
                dtWatchDateTimeStart(intEndRow) = Nothing
                strSearchResultMyCall(intEndRow) = Nothing

            ElseIf e.RowIndex = intEndRow Or intEndRow = STATION_WATCHER_ARRAY Then
                BlWatchMyCall(e.RowIndex) = False
                strWatchMyCall(e.RowIndex) = Nothing
                strWatchUrCall(e.RowIndex) = Nothing
                strWatchRpt1Call(e.RowIndex) = Nothing
                strWatchRpt2Call(e.RowIndex) = Nothing
                strWatchDateTimeHit(e.RowIndex) = Nothing
                dtWatchDateTimeStart(e.RowIndex) = Nothing
                strSearchResultMyCall(e.RowIndex) = Nothing

            End If

            ' Removing the grid row moves the rows below it up by one, as the arrays were moved;
            ' adding a blank row at the end keeps ten rows, so Rows(0) to Rows(9) stay valid.
            DataGridViewDvStationWatcher.Rows.RemoveAt(e.RowIndex)
            DataGridViewDvStationWatcher.Rows.Add()

        End If

    End Sub

#End Region

#Region " Watcher All On/Off "
    ''' <summary>
    ''' Starting the watch opens the gate and requests the page at once, and each ticked row
    ''' restarts its watch from now with any pending flash dropped, so only rows logged after this
    ''' moment count.
    ''' </summary>
    Private Sub RadioButtonDvStationWatcherOn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonDvStationWatcherOn.CheckedChanged
        Dim intIndex As Integer

        If RadioButtonDvStationWatcherOn.Checked = True Then
            FormMain.BlDvStationMonitorGo = True
            WebBrowserDvStationMonitor.Navigate("http://log.d-star.info/usr/monitor.html")

            For intIndex = 0 To STATION_WATCHER_ARRAY
                ' Value is an Object compared with True; a cell never set holds Nothing, which
                ' compares as False, so blank rows are skipped.
                If DataGridViewDvStationWatcher.Rows(intIndex).Cells(1).Value = True Then
                    dtWatchDateTimeStart(intIndex) = Date.Now
                    intWatchMyCallHit(intIndex) = -1
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Stopping both timers and closing the gate ends polling. A load already under way can still
    ''' complete, and its DocumentCompleted turns the scan timer back on, but with the gate closed
    ''' nothing reloads. Slot data and hit cells stay as they are.
    ''' </summary>
    Private Sub RadioButtonDvStationWatcherOff_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonDvStationWatcherOff.CheckedChanged

        If RadioButtonDvStationWatcherOff.Checked = True Then
            TimerDvStationMonitor.Enabled = False
            TimerDvStationMonitorInterval.Enabled = False
            FormMain.BlDvStationMonitorGo = False
            TimerBlink.Enabled = False
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Double-clicking passes a call to the main window's UR field, clears the name label and hides
    ''' the dialog: column 3 gives the found My call, only once the slot has had a hit, and column 4
    ''' gives the UR call of that hit.
    ''' </summary>
    Private Sub DataGridViewDvStationWatcher_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewDvStationWatcher.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub

        If e.ColumnIndex = 3 And strSearchResultMyCall(e.RowIndex) <> Nothing Then
            FormMain.TextBoxDvUrCall.Text = DataGridViewDvStationWatcher.Rows(e.RowIndex).Cells(3).Value
            FormMain.TextBoxDvUrCall.Text = strSearchResultMyCall(e.RowIndex)
            FormMain.LabelDvUrCallName.Text = Nothing
            Me.Visible = False
        ElseIf e.ColumnIndex = 4 And DataGridViewDvStationWatcher.Rows(e.RowIndex).Cells(4).Value <> "" Then
            FormMain.TextBoxDvUrCall.Text = DataGridViewDvStationWatcher.Rows(e.RowIndex).Cells(4).Value
            FormMain.TextBoxDvUrCall.Text = DataGridViewDvStationWatcher.Rows(e.RowIndex).Cells(4).Value
            FormMain.LabelDvUrCallName.Text = Nothing

            Me.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' After any mouse-up in the grid, focus returns to the call entry box, ready for the next
    ''' call.
    ''' </summary>
    Private Sub DataGridViewDvStationWatcher_CellMouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridViewDvStationWatcher.CellMouseUp
        TextBoxDvStationWatcher.Focus()
    End Sub

    Private Sub DataGridViewDvStationWatcher_CellStateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellStateChangedEventArgs) Handles DataGridViewDvStationWatcher.CellStateChanged
    End Sub

    ''' <summary>
    ''' Keeps BlWatchMyCall in step with the row's column 1 checkbox. It fires both for user edits
    ''' and for code that sets the cell, such as load, Add and the check-all box. It sets no watch
    ''' start time, so a row ticked here keeps whatever start it had.
    ''' </summary>
    Private Sub DataGridViewDvStationWatcher_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewDvStationWatcher.CellValueChanged

        If e.ColumnIndex = 1 And e.RowIndex >= 0 Then
            Select Case DataGridViewDvStationWatcher.Rows(e.RowIndex).Cells(1).Value
                Case False
                    BlWatchMyCall(e.RowIndex) = False
                Case True
                    BlWatchMyCall(e.RowIndex) = True
            End Select
        End If
    End Sub
    Private Sub DataGridViewDvStationWatcher_CurrentCellDirtyStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridViewDvStationWatcher.CurrentCellDirtyStateChanged
    End Sub

    ''' <summary>
    ''' Same path as closing the form: save, then hide.
    ''' </summary>
    Private Sub Close_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Close_Button.Click
        PlSaveDvWatcherCall()
    End Sub

    ''' <summary>
    ''' Acts only while the checkbox itself has focus, so changes made from code are ignored. It
    ''' switches every slot from 0 up to the first empty one on or off together, updating both the
    ''' grid cell and BlWatchMyCall.
    ''' </summary>
    Private Sub CheckBoxDvStationMonitor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxDvStationMonitor.CheckedChanged
        If CheckBoxDvStationMonitor.Focused = True And CheckBoxDvStationMonitor.Checked = True Then
            For intIndex = 0 To STATION_WATCHER_ARRAY
                If strWatchMyCall(intIndex) = Nothing Then Exit For

                If strWatchMyCall(intIndex) <> Nothing Then
                    DataGridViewDvStationWatcher.Rows(intIndex).Cells(1).Value = True
                    BlWatchMyCall(intIndex) = True
                    ' With On already selected the slot restarts its watch from now, so older rows
                    ' for the call are not hits; otherwise the On button sets the start later.
                    If RadioButtonDvStationWatcherOn.Checked = True Then
                        dtWatchDateTimeStart(intIndex) = Date.Now
                    End If
                End If
            Next
        ElseIf CheckBoxDvStationMonitor.Focused = True And CheckBoxDvStationMonitor.Checked = False Then
            For intIndex = 0 To STATION_WATCHER_ARRAY

                If strWatchMyCall(intIndex) = Nothing Then Exit For

                If strWatchMyCall(intIndex) <> Nothing Then
                    ' Turning a slot off leaves any pending hit index in place; TimerBlink skips
                    ' slots that are off, so their flashing pauses until they are on again.
                    DataGridViewDvStationWatcher.Rows(intIndex).Cells(1).Value = False
                    BlWatchMyCall(intIndex) = False
                End If

            Next

        End If
    End Sub

    ''' <summary>
    ''' Flashes the HIT! cell of each slot that has a pending hit and is still switched on. Per
    ''' slot, BlStatus says whether the image is showing and intCount counts the changes; Static
    ''' keeps both between ticks.
    ''' </summary>
    Private Sub TimerBlink_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerBlink.Tick
        Dim intIndex As Integer
        Static BlStatus(STATION_WATCHER_ARRAY) As Boolean
        Static intCount(STATION_WATCHER_ARRAY) As Integer

        For intIndex = 0 To STATION_WATCHER_ARRAY
            If BlWatchMyCall(intIndex) = True And intWatchMyCallHit(intIndex) >= 0 Then
                Select Case BlStatus(intIndex)
                    Case False
                        ' Showing the image adds one to the count, and the next tick comes after
                        ' 200 ms.
                        DataGridViewDvStationWatcher.Rows(intWatchMyCallHit(intIndex)).Cells(2).Value = My.Resources.hit
                        BlStatus(intIndex) = True
                        intCount(intIndex) = intCount(intIndex) + 1
                        TimerBlink.Interval = 200

                    Case True
                        ' Trace for one slot: counts 1, 3, 5, 7 and 9 show the image and 2, 4, 6
                        ' and 8 blank it, so it shows five times. On the tick after count 9 the
                        ' image is left showing, the count resets, the hit is cleared and the
                        ' watch restarts from now, so the same log row is not found again.
                        If intCount(intIndex) < 9 Then
                            DataGridViewDvStationWatcher.Rows(intWatchMyCallHit(intIndex)).Cells(2).Value = My.Resources.hit_blank
                            intCount(intIndex) = intCount(intIndex) + 1
                            ' Interval is shared by all slots, so when several flash at once the
                            ' value set for the last slot in the loop sets the next wait.
                            TimerBlink.Interval = 500
                            BlStatus(intIndex) = False
                        ElseIf intCount(intIndex) = 9 Then
                            ' TimerBlink itself stays enabled after this reset, with nothing to
                            ' flash, until Off turns it off.
                            dtWatchDateTimeStart(intIndex) = Date.Now
                            intWatchMyCallHit(intIndex) = -1
                            intCount(intIndex) = 0
                            BlStatus(intIndex) = False
                        End If
                End Select
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds the typed call, uppercased, to the first empty row unless a row already holds it. With
    ''' all ten rows filled, no row is empty, nothing happens, and the text stays in the box.
    ''' </summary>
    Private Sub ButtonAddDvStationMonitor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonAddDvStationMonitor.Click
        Dim intIndex As Integer
        Dim BlFoundDuplicate As Boolean = False

        If TextBoxDvStationWatcher.Text <> "" Then
            TextBoxDvStationWatcher.Text = TextBoxDvStationWatcher.Text.ToUpper

            For intIndex = 0 To STATION_WATCHER_ARRAY
                ' The Object cell value is compared as a string; the calls stored in the grid are
                ' uppercase too, so the check ignores the case typed.
                If TextBoxDvStationWatcher.Text = DataGridViewDvStationWatcher.Rows(intIndex).Cells(3).Value Then
                    BlFoundDuplicate = True
                End If
            Next

            If BlFoundDuplicate = False Then
                For intIndex = 0 To STATION_WATCHER_ARRAY
                    ' Empty and never-set cells both equal "", so the first blank row is used;
                    ' deletes keep blank rows at the end.
                    If DataGridViewDvStationWatcher.Rows(intIndex).Cells(3).Value = "" Then
                        DataGridViewDvStationWatcher.Rows(intIndex).Cells(0).Value = "Delete"
                        DataGridViewDvStationWatcher.Rows(intIndex).Cells(3).Value = TextBoxDvStationWatcher.Text
                        DataGridViewDvStationWatcher.Rows(intIndex).Cells(1).ReadOnly = False

                        ' The master checkbox decides whether a new call starts switched on; its
                        ' watch start is set only when On is selected, and otherwise comes later
                        ' from the On button.
                        If CheckBoxDvStationMonitor.Checked = True Then
                            DataGridViewDvStationWatcher.Rows(intIndex).Cells(1).Value = True
                            BlWatchMyCall(intIndex) = True
                            If RadioButtonDvStationWatcherOn.Checked Then
                                dtWatchDateTimeStart(intIndex) = Date.Now
                            End If
                        End If

                        ' strWatchMyCall is what the scan, delete and save code read; a call only
                        ' in the grid cell would not be watched or saved.
                        strWatchMyCall(intIndex) = TextBoxDvStationWatcher.Text
                        TextBoxDvStationWatcher.Text = ""
                        TextBoxDvStationWatcher.Focus()
                        Exit For
                    End If
                Next
            ElseIf BlFoundDuplicate = True Then
                MsgBox("This is a duplicate Callsign.", MsgBoxStyle.Critical, "Can't add the Callsign...")
                TextBoxDvStationWatcher.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears every slot from 0 to intEndRow together with its grid row, leaving ten blank rows.
    ''' </summary>
    Private Sub ButtonClearAllStations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClearAllStations.Click
        Dim intIndex As Integer
        Dim intEndRow As Integer

        ' Same scan as in CellClick: each empty slot sets intEndRow to its index minus one, so the
        ' last pass leaves 9 when slot 9 holds a call and 8 otherwise.
        For intIndex = 0 To STATION_WATCHER_ARRAY
            If strWatchMyCall(intIndex) <> Nothing Then
                intEndRow = intIndex
            ElseIf strWatchMyCall(intIndex) = Nothing Then
                intEndRow = intIndex - 1
            End If
        Next

        ' Each pass removes the current top row and adds a blank one at the end, so n + 1 passes
        ' clear the first n + 1 rows. Example: calls in slots 0 to 3 give intEndRow 8 and nine
        ' passes, leaving the old blank row 9 first and nine new blank rows after it.
        For intIndex = 0 To intEndRow
            BlWatchMyCall(intIndex) = False
            strWatchMyCall(intIndex) = Nothing
            strWatchUrCall(intIndex) = Nothing
            strWatchRpt1Call(intIndex) = Nothing
            strWatchRpt2Call(intIndex) = Nothing
            strWatchDateTimeHit(intIndex) = Nothing
            dtWatchDateTimeStart(intIndex) = Nothing
            strSearchResultMyCall(intIndex) = Nothing

            DataGridViewDvStationWatcher.Rows.RemoveAt(0)
            DataGridViewDvStationWatcher.Rows.Add()
        Next


    End Sub

    ''' <summary>
    ''' Uses the first selected cell: in column 3 it passes the found My call once the slot has had
    ''' a hit, in column 4 the hit's UR call, then hides the dialog. With no cell selected,
    ''' SelectedCells(0) throws and the Catch leaves everything unchanged.
    ''' </summary>
    Private Sub ButtonSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelect.Click
        Try
            If strSearchResultMyCall(DataGridViewDvStationWatcher.SelectedCells(0).RowIndex) <> Nothing And DataGridViewDvStationWatcher.SelectedCells(0).ColumnIndex = 3 Then
                FormMain.TextBoxDvUrCall.Text = strSearchResultMyCall(DataGridViewDvStationWatcher.SelectedCells(0).RowIndex)
                FormMain.LabelDvUrCallName.Text = Nothing

                Me.Visible = False

            ElseIf DataGridViewDvStationWatcher.SelectedCells(0).Value <> "" And DataGridViewDvStationWatcher.SelectedCells(0).ColumnIndex = 4 Then
                FormMain.TextBoxDvUrCall.Text = DataGridViewDvStationWatcher.SelectedCells(0).Value
                FormMain.LabelDvUrCallName.Text = Nothing

                Me.Visible = False
            End If
        Catch

        End Try
    End Sub
End Class
