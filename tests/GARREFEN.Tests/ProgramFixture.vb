' The tests share one program and its windows, and the child processes take ports too: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One program for the tests of the "program" collection: started with options for the stand-in's
''' port, rig "ID-51" (echo layout) and the test repeater list, and connected once. Each test
''' leaves the window as it found it.
''' </summary>
Public Class ProgramFixture
    Inherits ProgramRun

    Public Shared ReadOnly RepeaterList As String = Path.GetFullPath(Path.Combine(
        AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "data", "repeaters.csv"))

    Public Sub New()
        MyBase.New(echo:=True, mainOptions:=Function(port) MainOptions(port, "1", RepeaterList, "JA1ABC"))
        Connect()
        ' The repeater list opens at the end of loading; a click on it loads it, and it closes.
        CloseRepeaterList()
    End Sub

    Private Sub CloseRepeaterList()
        Dim list As DialogDrSet = OpenWindow(Of DialogDrSet)()
        UI(Sub() list.Activate())
        WaitFor(Function() Not list.Visible, "the repeater list to load and close")
    End Sub
End Class

<CollectionDefinition("program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class
