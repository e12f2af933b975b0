''' <summary>
''' The tests' own X display: a 1024x768 Xvfb screen with trayer as its system tray, where the
''' program's icon docks at (1011, 12). The tests of the Desktop collection run on it one by one.
''' </summary>
Public Class Desktop
    Implements IDisposable

    Public Shared Display As String
    Private ReadOnly Xvfb, Trayer As Process

    Public Sub New()
        Xvfb = Start("Xvfb", "-displayfd 1 -screen 0 1024x768x24", True)
        Display = ":" & Xvfb.StandardOutput.ReadLine()
        Trayer = Start("trayer", "--edge top --align right --widthtype pixel --width 100 --height 24")
        Thread.Sleep(1000)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Trayer.Kill()
        Xvfb.Kill()
    End Sub

    Public Shared Function Start(ByVal File As String, ByVal Args As String, Optional ByVal Output As Boolean = False, Optional ByVal Home As String = Nothing) As Process
        Dim Info As New ProcessStartInfo(File, Args) With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = Output}
        If Display IsNot Nothing Then Info.EnvironmentVariables("DISPLAY") = Display
        If Home IsNot Nothing Then Info.EnvironmentVariables("HOME") = Home
        Return Process.Start(Info)
    End Function

    ''' <summary>
    ''' Runs xdotool or xclip to its end; with Input, xclip takes it as the clipboard's text.
    ''' </summary>
    Public Shared Function Run(ByVal File As String, ByVal Args As String, Optional ByVal Input As String = Nothing) As String
        Using P As Process = Start(File, Args, Input Is Nothing)
            If Input IsNot Nothing Then
                P.StandardInput.Write(Input)
                P.StandardInput.Close()
                P.WaitForExit()
                Return ""
            End If
            Run = P.StandardOutput.ReadToEnd()
            P.WaitForExit()
        End Using
    End Function

    Public Shared Function WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 10) As Boolean
        Dim Deadline As Date = Now.AddSeconds(Seconds)
        Do
            If Condition() Then Return True
            Thread.Sleep(100)
        Loop Until Now > Deadline
        Return False
    End Function

    Public Shared Function Windows() As String()
        Return Split(Run("xdotool", "search --onlyvisible --maxdepth 1 --name ^$"), vbLf)
    End Function

    Public Shared Function Shown(ByVal Name As String) As Boolean
        Return Run("xdotool", "search --onlyvisible --name """ & Name & """") <> ""
    End Function

    Public Shared Sub Click(ByVal Name As String)
        Run("xdotool", "search --onlyvisible --name """ & Name & """ mousemove --window %1 10 10 click 1")
    End Sub

    ''' <summary>
    ''' Presses Ctrl+Insert, which copies the focused window's text as Ctrl+C does without dialling,
    ''' and gives the clipboard.
    ''' </summary>
    Public Shared Function Copy(Optional ByVal Window As String = Nothing) As String
        If Window IsNot Nothing Then Run("xdotool", "search --onlyvisible --name """ & Window & """ windowfocus sleep 0.5")
        Run("xdotool", "key ctrl+Insert sleep 0.3")
        Return Run("xclip", "-o -selection clipboard")
    End Function
End Class

<CollectionDefinition("Desktop")>
Public Class DesktopCollection
    Implements ICollectionFixture(Of Desktop)
End Class

''' <summary>
''' ClicktoDial run by its start command with a HOME, and so a registry, of its own that holds the
''' given settings (name, value, ...), MyIPPhone pointing at a phone stand-in on a loopback port.
''' </summary>
Public Class Session
    Implements IDisposable

    Private ReadOnly Home As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Public ReadOnly Program As Process
    Public ReadOnly Port As Integer
    Private ReadOnly Phone As Process
    Private ReadOnly Heard As New List(Of String)
    Private ReadOnly Copies As New List(Of Process)

    Public Sub New(ByVal ParamArray Settings() As String)
        Dim Listener As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        Listener.Start()
        Port = CType(Listener.LocalEndpoint, System.Net.IPEndPoint).Port
        Listener.Stop()
        Phone = Desktop.Start("mono", Path.Combine(Here, "Phone.exe") & " " & Port, True)
        AddHandler Phone.OutputDataReceived, Sub(Sender, E) If E.Data IsNot Nothing Then SyncLock Heard : Heard.Add(E.Data) : End SyncLock
        Phone.BeginOutputReadLine()
        Settings = {"MyIPPhone", "127.0.0.1:" & Port}.Concat(Settings).ToArray()
        Directory.CreateDirectory(Path.GetDirectoryName(Registry))
        Dim Values = <values><%= From i In Enumerable.Range(0, Settings.Length \ 2)
                                 Select <value name=<%= Settings(2 * i) %> type="string"><%= Settings(2 * i + 1) %></value> %></values>
        Values.Save(Registry)
        Program = StartCopy()
        Assert.True(OpenMenu(), "no tray icon")
        Desktop.Run("xdotool", "key Escape mousemove 500 700")
    End Sub

    Private Shared ReadOnly Here As String = AppDomain.CurrentDomain.BaseDirectory

    Public ReadOnly Property Registry As String
        Get
            Return Path.Combine(Home, ".mono/registry/CurrentUser/software/pelvovo/clicktodial/values.xml")
        End Get
    End Property

    ''' <summary>
    ''' A value as Mono keeps it on disk, which it writes 3 seconds after a change.
    ''' </summary>
    Public Function Saved(ByVal Name As String) As String
        If Not File.Exists(Registry) Then Return Nothing
        Return XElement.Load(Registry).Elements().FirstOrDefault(Function(V) V.@name = Name)?.Value
    End Function

    Public Function StartCopy() As Process
        StartCopy = Desktop.Start(Path.Combine(Here, "../../../../clicktodial"), "", Home:=Home)
        Copies.Add(StartCopy)
    End Function

    ''' <summary>
    ''' Right-clicks the tray icon until a menu shows, which comes late on a busy machine.
    ''' </summary>
    Public Function OpenMenu() As Boolean
        Dim Before() As String = Desktop.Windows()
        Return Desktop.WaitFor(Function()
                                   Desktop.Run("xdotool", "mousemove 1011 12 click 3 sleep 0.7")
                                   Return Desktop.Windows().Except(Before).Any()
                               End Function, 30)
    End Function

    ''' <summary>
    ''' Clicks a tray menu item: 0 Exit, 1 Info, 2 Setup, 3 Drop Call.
    ''' </summary>
    Public Sub Choose(ByVal Item As Integer)
        Assert.True(OpenMenu())
        Desktop.Run("xdotool", "mousemove 950 " & 25 + 22 * Item & " click 1")
    End Sub

    ''' <summary>
    ''' Copies Clip to the clipboard, then presses Ctrl+C and Q; gives what the phone says to it.
    ''' Q held over more polls dials again, so the phone is heard until it is quiet for a second.
    ''' </summary>
    Public Function Dial(ByVal Clip As String) As String
        Desktop.Run("xclip", "-selection clipboard", Clip)
        Dial = Answer(Sub() Desktop.Run("xdotool", "keydown ctrl keydown c sleep 0.3 keyup c keydown q sleep 0.3 keyup q keyup ctrl"))
        Dim Count As Integer
        Do
            Count = Heard.Count
            Thread.Sleep(1000)
        Loop Until Heard.Count = Count
    End Function

    ''' <summary>
    ''' The phone's first line after Act, or Nothing when it says nothing within 5 seconds.
    ''' </summary>
    Public Function Answer(ByVal Act As Action) As String
        SyncLock Heard : Heard.Clear() : End SyncLock
        Act()
        Desktop.WaitFor(Function() Heard.Count > 0, 5)
        SyncLock Heard
            Return Heard.FirstOrDefault()
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each P As Process In Copies.Append(Phone)
            If Not P.HasExited Then P.Kill()
            P.WaitForExit()
        Next
        Directory.Delete(Home, True)
    End Sub
End Class
