' The form is a hidden hotkey watcher that dials clipboard numbers on an IP phone. A timer polls
' key state every 100 ms. When Ctrl and the configured key bring HotkeyCount to 2, it reads up to
' 100 clipboard characters, reduces them to a dialable number and sends a dial command by pointing
' the embedded browser at a command URL on the phone. Settings come from the current user's
' registry through RegRead; readReg loads them at startup and again when the browser's Tag is 1.
' After a dial the form appears topmost at the screen corner and then fades. Drop_Call reads the
' phone's last reply for a call handle and sends a drop command, in one of two formats chosen by
' the V9Phone checkbox on SUP.
Imports System.Runtime.InteropServices
Public Class Form1

    Private Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Long, ByVal dwExtraInfo As Long) 'for specific shortcut key
    Private Declare Function GetAsyncKeyState Lib "user32" (ByVal vKey As Integer) As Integer 'test key status
    Private MyIPPhone As String                                                       'pelvovo Adresse
    Private MyCountry As String                                                   'Landeskennzahl nach +
    Private MyArea As String                                                            'Ortskennzahl
    Private MyTown As String                                                       'Kennnzahl de Gemeinde
    Private MyExternalLine As String                      'Amtsholung, Tastatur Remote Number Presentation
    Private InternPrefix As String                                    'Kennzahl fuer International Nummer 00
    ''' <summary>
    ''' Hotkey character; only its first character is used, through Asc, as a virtual key code,
    ''' which matches for uppercase letters and digits.
    ''' </summary>
    Private MyKey As String
    Private address As String
    ''' <summary>
    ''' CtrlDown is 1 while Ctrl is down. HotkeyCount counts hotkey presses during that hold, and
    ''' reaching 2 dials.
    ''' </summary>
    Private CtrlDown As Integer
    Private HotkeyCount As Integer
    ''' <summary>
    ''' Length threshold: numbers longer than this get MyExternalLine in front; readReg turns a
    ''' missing or zero value into 50.
    ''' </summary>
    Private Intnum As Integer
    ''' <summary>
    ''' Visibility countdown. A dial sets it to 2 and each tick takes off 0.05, so the form shows
    ''' for about 40 ticks (4 s). Values above 1 give full opacity, so the visible fade falls in the
    ''' last 20 ticks.
    ''' </summary>
    Private DSicht As Double
    Private Result As Long
    Private Declare Function SetWindowPos Lib "user32" (ByVal hwnd As IntPtr, ByVal _
    hWndInsertAfter As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, _
    ByVal cy As Integer, ByVal wFlags As Integer) As Integer
    'Window Position Constants
    Private Const HWND_TOPMOST As Integer = -1
    Private Const HWND_NOTOPMOST As Integer = -2
    'Window Options
    Private Const SWP_NOMOVE As Integer = 2
    Private Const SWP_NOSIZE As Integer = 1
    ''' <summary>
    ''' Call handle cut from the phone's last reply, sent back in the drop command.
    ''' </summary>
    Private IPHandle As String

    Private Sub Timer2_Tick() Handles Timer2.Tick
        Dim CTDOUT As String
        Dim i As Integer

        ' Each tick is 100 ms; the fade and key-polling timings in this handler depend on that.
        Timer2.Interval = 100
        If DSicht > 0 Then
            Me.Visible = True
            DSicht -= 0.05
            Me.Opacity = DSicht
        Else
            Me.Visible = False
        End If

        ' Releasing Ctrl clears the hotkey count, so both presses must happen within one Ctrl
        ' hold.
        If CompKey(Keys.ControlKey, "STRG") Then
            System.Diagnostics.Debug.Print("STRG")
            CtrlDown = 1
        Else
            CtrlDown = 0
            HotkeyCount = 0
        End If


        ' A Tag of 1 makes the next C press or dial reload the registry settings first. With the
        ' default key C, this block and the next both fire in one tick, so a single Ctrl+C already
        ' brings HotkeyCount to 2.
        If CompKey(Keys.C, "C") Then
            If WebBrowser1.Tag = 1 Then
                readReg()
                WebBrowser1.Tag = 0
            End If
            System.Diagnostics.Debug.Print("CTRL+C")

            If CtrlDown = 1 Then
                If HotkeyCount = 0 Then
                    HotkeyCount = 1
                Else

                End If
            Else

            End If
        Else

        End If

        ' Second stage: from 1 this press makes 2 and triggers a dial; from any other count it
        ' starts at 1.
        If CompKey(Asc(MyKey), MyKey) Then
            System.Diagnostics.Debug.Print("CTRL+Q")

            If CtrlDown = 1 Then
                If HotkeyCount = 1 Then
                    HotkeyCount = 2
                Else
                    HotkeyCount = 1
                End If
            Else

            End If
        Else

        End If

        ' Both counters are cleared before dialing, so one trigger places exactly one call even if
        ' keys stay down.
        If HotkeyCount > 1 Then
            System.Diagnostics.Debug.Print("Dial")
            CtrlDown = 0
            HotkeyCount = 0
            If My.Computer.Clipboard.ContainsText Then
                Dim clipLength As Long
                clipLength = Len(My.Computer.Clipboard.GetText) 'clipboard is not empty
                If clipLength > 0 Then
                    If WebBrowser1.Tag = 1 Then
                        readReg()
                        WebBrowser1.Tag = 0
                    End If

                    ' Only the first 100 characters are scanned, whatever the clipboard holds.
                    If clipLength > 100 Then
                        clipLength = 100 '
                    End If

                    Dim tocheck As String = ""
                    ' zcount counts non-digit separators since the last digit. Once digits exist,
                    ' a second such separator in a row ends the scan. With "089 1234 ext 5" the
                    ' run " e" stops it, giving "0891234".
                    Dim zcount As Integer = 0
                    CTDOUT = ""

                    For i = 1 To clipLength
                        tocheck = Mid(My.Computer.Clipboard.GetText, i, 1)

                        If tocheck = "" Then

                        Else
                            Select Case tocheck

                                ' A "+" becomes the international prefix, but only as the first
                                ' thing in the number; anywhere later it is dropped.
                                Case "+"

                                    If CTDOUT = "" Then
                                        CTDOUT = InternPrefix
                                        zcount = 0
                                    End If

                                ' Slash, dash, star and hash are dropped without touching zcount,
                                ' so "1234-56" stays one number.
                                Case "/"
                                    tocheck = ""


                                Case "-"
                                    tocheck = ""


                                Case " "
                                    tocheck = ""
                                    zcount += 1

                                Case "*"

                                Case "#"

                                Case "("

                                    ' A bracket after digits that start with international prefix
                                    ' plus own country code swaps that start for the area code.
                                    ' Later digits are then read as a national number.
                                    If CTDOUT <> "" Then

                                        If Mid(CTDOUT, 1, Len(InternPrefix & MyCountry)) = (InternPrefix & MyCountry) Then

                                            CTDOUT = MyArea & Mid(CTDOUT, Len(InternPrefix & MyCountry) + 1, 30)
                                        Else
                                        End If
                                    Else
                                    End If
                                    zcount = 0

                                Case ")"
                                    zcount = 0

                                Case Else
                                    ' Anything outside ASCII 0 to 9 counts as a separator; digits
                                    ' are appended and reset the separator run.
                                    If Asc(tocheck) < 48 Or Asc(tocheck) > 57 Then
                                        zcount += 1
                                    Else
                                        CTDOUT &= tocheck
                                        zcount = 0
                                    End If
                            End Select

                        End If

                        If CTDOUT <> "" And zcount > 1 Then
                            Exit For
                        End If
                    Next  ' i

                    If CTDOUT <> "" Then
                        ' Area plus town code is stripped first, then own country code is turned
                        ' into the area code. Example with prefix "00", country "49", area "0",
                        ' town "89": "+49 89 1234" scans to "0049891234". It does not start with
                        ' "089", so it becomes "0" & "891234" = "0891234".
                        If Mid(CTDOUT, 1, Len(MyArea & MyTown)) = (MyArea & MyTown) Then
                            CTDOUT = Mid(CTDOUT, Len(MyArea & MyTown) + 1, 30)
                        End If

                        If Mid(CTDOUT, 1, Len(InternPrefix & MyCountry)) = (InternPrefix & MyCountry) Then
                            CTDOUT = MyArea & Mid(CTDOUT, Len(InternPrefix & MyCountry) + 1, 30)
                        End If

                        ' With the default Intnum of 50, the external-line prefix is added only to
                        ' numbers over 50 digits.
                        If Len(CTDOUT) > Intnum Then ' if Intnum is reached, call is external one leading a 0
                            CTDOUT = MyExternalLine & CTDOUT
                        End If

                        System.Diagnostics.Debug.Print("dial:" & CTDOUT)
                        Me.Text = "dailing " & CTDOUT
                        ' The width grows 5 pixels per digit on a 112 base, so a 10-digit number
                        ' gives a 162-pixel window.
                        Me.Width = 112 + Len(CTDOUT) * 5
                        Me.Height = 29
                        Me.Left = 0
                        Me.Top = 0
                        Me.Opacity = 1
                        ' The form is shown, restored and made topmost so the dial notice sits
                        ' above other windows; DSicht then starts the countdown that hides it.
                        Me.Show()
                        Me.WindowState = FormWindowState.Normal
                        FormOnTop(Me.Handle, True)
                        Me.WindowState = FormWindowState.Normal
                        DSicht = 2
                        ' Two phone command syntaxes: a plain dial, or the xml-dial form when
                        ' V9Phone is checked.
                        If Not SUP.V9Phone.Checked Then
                            address = "http://" & MyIPPhone & "/!mod cmd PHONE APP dial " & CTDOUT      'do the job
                        Else
                            address = "http://" & MyIPPhone & "/!mod cmd PHONE APP xml-dial /op dial /dest " & CTDOUT
                        End If
                        ' Any exception from building the Uri or navigating is swallowed, so a bad
                        ' phone address dials nothing and shows no message.
                        Try
                            WebBrowser1.Navigate(New Uri(address))
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Changes only the z-order. SWP_NOMOVE and SWP_NOSIZE make SetWindowPos ignore the zero
    ''' position and size.
    ''' </summary>
    Public Sub FormOnTop(ByVal hWnd As IntPtr, ByVal OnTop As Boolean)


        If OnTop = True Then

            SetWindowPos(hWnd, HWND_TOPMOST, 0, 0, 0, 0, SWP_NOMOVE Or _
            SWP_NOSIZE)

        Else

            SetWindowPos(hWnd, HWND_NOTOPMOST, 0, 0, 0, 0, SWP_NOMOVE Or _
            SWP_NOSIZE)

        End If

    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim procCount As Integer = 0
        ' The count covers every ClicktoDial process on the machine, this one included, so a second
        ' copy ends here. A value of YES skips the check.
        If RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\Citrix") = "YES" Then
        Else
            Dim proc As Process
            ' GetProcessesByName already filters by name, so the inner name check always holds.
            Dim processList() As Process = Process.GetProcessesByName("ClicktoDial")
            For Each proc In processList
                If proc.ProcessName = "ClicktoDial" Then
                    procCount += 1
                    If procCount > 1 Then
                        Timer2.Enabled = False
                        MsgBox("Software already running...")
                        End
                    End If
                End If
            Next
        End If
        ' Settings load only after the single-instance check passes.
        readReg()
    End Sub

    ''' <summary>
    ''' Reloads every setting and fills in defaults: MyKey "C" when empty, Intnum 50 when missing or
    ''' non-numeric. It also sets the V9Phone checkbox on SUP from the V9 value and hides the form.
    ''' </summary>
    Private Sub readReg()
        MyIPPhone = RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\MyIPPhone")
        MyExternalLine = RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\MyExternalLine")
        InternPrefix = RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\InternPrefix")
        MyCountry = RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\MyCountry")
        MyArea = RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\MyArea")
        MyTown = RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\MyTown")
        MyKey = RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\MyKey")
        ' The checkbox is ticked only when the value is exactly "YES"; a missing value reads as ""
        ' and leaves it unticked.
        SUP.V9Phone.Checked = RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\V9") = "YES"
        Intnum = Val(RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\IntNum"))
        If Intnum = 0 Then
            Intnum = 50
        End If
        If MyKey = "" Then
            MyKey = "C"
        End If
        Me.Hide()
        Me.Visible = False
        CtrlDown = 0
    End Sub

    ''' <summary>
    ''' Reads a registry value through a late-bound WScript.Shell object. Any error, such as a
    ''' missing value, returns "". Callers therefore treat empty as not configured.
    ''' </summary>
    Function RegRead(ByVal Path As String) As String
        On Error GoTo NOP
        'Routine to read keys from the registry.

        Dim WSHShell As Object
        WSHShell = CreateObject("WScript.Shell")
        RegRead = WSHShell.RegRead(Path)
        Exit Function
NOP:
        RegRead = ""
    End Function
    ''' <summary>
    ''' A key counts as pressed when GetAsyncKeyState returns anything nonzero. The mask keeps every
    ''' bit, so it has no effect.
    ''' </summary>
    Private Function CompKey(ByVal KCode As Long, ByVal KText As String) As Boolean ' Pressed Key func
        Dim Ret As Integer
        Ret = GetAsyncKeyState(KCode)
        If (Ret And &HFFFFFFFF) <> 0 Then
            CompKey = True
        Else
            CompKey = False
        End If
    End Function

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
    End Sub

    Private Sub Info_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Info.Click
        MsgBox("pelvovo Click to Dial V1.04 (c) zaldeza 2009/2010/2011", MsgBoxStyle.Information)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        End
    End Sub

    Private Sub DirectDial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("pelvovo Click to Dial V1.04 (c) zaldeza 2009/2010/2011", MsgBoxStyle.Information)
    End Sub

    Private Sub Setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Konfig.Click
        SUP.Show()
    End Sub

    ''' <summary>
    ''' Finds a call handle in the last page the browser loaded, normally the reply to the last
    ''' dial. It then sends the matching drop command. If no handle is found nothing is sent, and
    ''' exceptions, for example when no document is loaded, are swallowed.
    ''' </summary>
    Private Sub Drop_Call_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Drop_Call.Click
        Dim pos As Integer
        Try
            If Not SUP.V9Phone.Checked Then
                ' Plain format: the handle follows "<BODY><PRE>" (11 characters, hence pos + 11)
                ' and runs up to the first carriage return within 20 characters.
                pos = InStr(WebBrowser1.DocumentText, "<BODY><PRE>")
                If pos Then
                    IPHandle = Mid(WebBrowser1.DocumentText, pos + 11, 20)
                    pos = InStr(IPHandle, vbCr)
                    If pos Then
                        IPHandle = Mid(IPHandle, 1, pos - 1)
                        address = "http://" & MyIPPhone & "/!mod cmd PHONE APP drop " & IPHandle      'do the job
                        WebBrowser1.Navigate(New Uri(address))
                    End If
                    System.Diagnostics.Debug.Print(IPHandle)
                End If
            Else
                ' XML format: the handle is the quoted value after "id='", within 30 characters.
                ' pos > 1 requires at least one character before the closing quote.
                pos = InStr(WebBrowser1.DocumentText, "id='")
                If pos Then
                    IPHandle = Mid(WebBrowser1.DocumentText, pos + 4, 30)
                    pos = InStr(IPHandle, "'")
                    If pos > 1 Then
                        IPHandle = Mid(IPHandle, 1, pos - 1)
                        address = "http://" & MyIPPhone & "/!mod cmd PHONE APP xml-calls /op drop /id " & IPHandle      'do the job
                        WebBrowser1.Navigate(New Uri(address))
                        System.Diagnostics.Debug.Print(IPHandle)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub CtD_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CtD.MouseDoubleClick
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

    End Sub
End Class
