''' <summary>
''' The start, second-copy, Info and Exit jobs, through the start command and the tray menu.
''' </summary>
<Collection("Desktop")>
Public Class StartTests

    <Fact>
    Public Sub StartsHiddenWithItsMenuInTheTray()
        ' These are the windows visible before the session, so any window the program leaves shown
        ' would make the lists differ.
        Dim Before() As String = Desktop.Windows()
        ' Processes that end while the program looks for a second copy of itself.
        Desktop.Start("timeout", "10 sh -c ""while :; do sleep 0.02 & sleep 0.01; done""")
        Using S As New Session()
            ' The session's constructor already closed the menu with Escape, so equal lists mean
            ' the program shows no window of its own.
            Assert.True(Desktop.WaitFor(Function() Desktop.Windows().SequenceEqual(Before)))
            Assert.True(S.OpenMenu())
        End Using
    End Sub

    <Fact>
    Public Sub SecondCopyShowsAlreadyRunningAndEnds()
        Using S As New Session()
            Dim Second As Process = S.StartCopy()
            ' The second copy's already-running box is titled ClicktoDial, and Copy reads its text
            ' through Ctrl+Insert.
            Assert.True(Desktop.WaitFor(Function() Desktop.Shown("^ClicktoDial$")))
            Assert.Contains("Software already running...", Desktop.Copy("^ClicktoDial$"))
            Desktop.Click("^OK$")
            Assert.True(Desktop.WaitFor(Function() Second.HasExited))
            ' Only the second copy ends; the first keeps running.
            Assert.False(S.Program.HasExited)
        End Using
    End Sub

    <Fact>
    Public Sub InfoShowsTheVersion()
        Using S As New Session()
            S.Choose(1)
            Assert.True(Desktop.WaitFor(Function() Desktop.Shown("^ClicktoDial$")))
            ' The Info box has the same ClicktoDial title, so only this text tells it apart from
            ' the already-running box.
            Assert.Contains("pelvovo Click to Dial V1.04 (c) zaldeza 2009/2010/2011", Desktop.Copy("^ClicktoDial$"))
        End Using
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgram()
        Using S As New Session()
            S.Choose(0)
            Assert.True(Desktop.WaitFor(Function() S.Program.HasExited))
        End Using
    End Sub
End Class
