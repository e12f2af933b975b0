''' <summary>
''' The Setup job and the Citrix setting, through the tray menu and the Setup form.
''' </summary>
<Collection("Desktop")>
Public Class SettingsTests

    <Fact>
    Public Sub SetupSavesEveryFieldForTheRunningProgramAndTheNextStart()
        Using S As New Session()
            ' Names and Typed are parallel and in the Setup form's Tab order, so Typed(i) must end
            ' up saved under Names(i).
            Dim Names() As String = {"MyIPPhone", "MyExternalLine", "InternPrefix", "MyCountry", "MyArea", "MyTown", "MyKey", "IntNum"}
            Dim Typed() As String = {"127.0.0.1:" & S.Port, "0", "00", "49", "0", "89", "Q", "4"}
            S.Choose(2)
            Assert.True(Desktop.WaitFor(Function() Desktop.Shown("^Setup pelvovo")))
            Desktop.Run("xdotool", "search --onlyvisible --name ""^Setup pelvovo"" windowfocus sleep 0.5")
            For i = 0 To 7
                Desktop.Run("xdotool", "type " & Typed(i))
                ' The first field is followed by two Tabs, skipping one control; the readback
                ' below skips it too.
                Desktop.Run("xdotool", If(i = 0, "key Tab Tab", "key Tab"))
            Next
            ' Space, Tab, space ticks the two check boxes after the last field, which the asserts
            ' below expect saved as YES.
            Desktop.Run("xdotool", "key space Tab space")
            Desktop.Click("^Save and Exit$")
            ' Mono writes the file a few seconds after a change, so the last flag appearing marks
            ' the save as done.
            Assert.True(Desktop.WaitFor(Function() S.Saved("Citrix") IsNot Nothing))
            For i = 0 To 7
                Assert.Equal(Typed(i), S.Saved(Names(i)))
            Next
            Assert.Equal("YES", S.Saved("V9"))
            Assert.Equal("YES", S.Saved("Citrix"))
            Assert.Equal("/!mod cmd PHONE APP xml-dial /op dial /dest 01234567 -> dialling 01234567, call 1", S.Dial("089 1234567"))

            S.Choose(0)
            Assert.True(Desktop.WaitFor(Function() S.Program.HasExited))
            ' The new copy shares the same Home, so it can only get the typed values from the
            ' saved file.
            S.StartCopy()
            S.Choose(2)
            Assert.True(Desktop.WaitFor(Function() Desktop.Shown("^Setup pelvovo")))
            Assert.Equal(Typed(0), Desktop.Copy("^Setup pelvovo"))
            Desktop.Run("xdotool", "key Tab")
            For Each Field As String In Typed.Skip(1)
                Desktop.Run("xdotool", "key Tab")
                Assert.Equal(Field, Desktop.Copy())
            Next
            ' Saved again untouched, the flags stay YES only if the form showed them checked.
            File.Delete(S.Registry)
            Desktop.Click("^Save and Exit$")
            Assert.True(Desktop.WaitFor(Function() S.Saved("Citrix") IsNot Nothing))
            Assert.Equal("YES", S.Saved("V9"))
            Assert.Equal("YES", S.Saved("Citrix"))
        End Using
    End Sub

    <Fact>
    Public Sub CitrixLetsASecondCopyRun()
        Using S As New Session("Citrix", "YES")
            Dim Second As Process = S.StartCopy()
            ' This gives the second copy time to show its already-running box and end, which it
            ' must not do here.
            Thread.Sleep(5000)
            Assert.False(Second.HasExited)
            Assert.False(Desktop.Shown("^ClicktoDial$"))
        End Using
    End Sub
End Class
