''' <summary>Tests that need the program in a process of its own (see Child.vb).</summary>
Public Class OwnProcessTests
    Private Shared Function RunChild(scenario As String) As String
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(dir, "GARREFEN.Tests.exe") & """ " & scenario)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.WorkingDirectory = dir
        Using p As Process = Process.Start(info)
            Dim output As String = p.StandardOutput.ReadToEnd()
            ' Not the exit code: Mono's Windows Forms may throw from a finalizer as the process ends.
            Assert.True(p.WaitForExit(60000), scenario & " did not end")
            Return output.Trim()
        End Using
    End Function

    <Fact>
    Public Sub OptionsSavedAtTheEndMenuComeBackOnTheNextStart()
        For Each f As String In ProgramRun.OptionFiles
            File.Delete(AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & f)
        Next
        RunChild("options-save")
        Assert.Equal("ID-51 Plus1,2|9600|88|7|JA1TEST|145.000|HELLO|True", RunChild("options-load"))
    End Sub

    <Fact>
    Public Sub PlusRigLoadsFromRepliesWithoutEchoAndAsksAgainAfterNg()
        ' BCD: 405.28 MHz is 00 00 28 05 04 (the MHz byte below ten), volume 128 is 01 28. The
        ' radio refuses the first query (volume) with NG; while loading, the program asks again.
        Assert.Equal("405.28|128|100|True|True|volume asked 2", RunChild("connect-plus"))
    End Sub

    <Fact>
    Public Sub ConnectTellsAMissingBaudRateOrABadAddressAndLoadsPastABadMemo()
        ' The loading at the end, with R1 set and memo 1 "abc", would time out with no output line.
        Assert.Equal("False/True|False/True", RunChild("connect-errors"))
    End Sub

    <Fact>
    Public Sub ClosedPortEndsTheProgramWithItsOptionsSaved()
        Dim options As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & ProgramRun.OptionFiles(0)
        ' A program that goes on past its closed port prints "still running" 10 s later.
        Assert.Equal("closed", RunChild("port-closed"))
        Assert.Contains("COMPORT=/dev/ttyUSB", File.ReadAllText(options))
    End Sub
End Class
