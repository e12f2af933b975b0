''' <summary>
''' Stores the user's dialing settings under one current-user registry key
''' (HKCU\SOFTWARE\...\ClickToDial) and shows them in this form. On load, each text box and both
''' check boxes are filled from registry values through RegRead. On the save click, the same values
''' are written back through RegWrite, and then the form hides. Both helpers call the late-bound
''' WScript.Shell COM object and catch its errors, so a missing value reads as an empty string.
''' </summary>
Public Class SUP

    Function RegRead(ByVal Path As String) As String
        ' Any failure, such as a missing key or value, jumps to label e and returns "". On first
        ' run every field therefore starts empty.
        On Error GoTo e
        Dim wsh = CreateObject("WScript.Shell")
        RegRead = wsh.RegRead(Path)
        Exit Function
e:
        RegRead = ""
    End Function

    ''' <summary>
    ''' Typ defaults to REG_SZ, so each value here is stored as a string; the callers in this form
    ''' ignore the Boolean result.
    ''' </summary>
    Function RegWrite(ByVal Path As String, ByVal Value As String, Optional ByVal Typ As String = "REG_SZ") As Boolean
        On Error GoTo e
        Dim wsh = CreateObject("WScript.Shell")
        wsh.RegWrite(Path, Value, Typ)
        RegWrite = True
        Exit Function
e:
        RegWrite = False
    End Function

    Private Sub SaveSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSetting.Click

        ' Each value name must match the one read in Setup_Load, so renaming a value means
        ' changing both handlers.
        RegWrite("HKCU\SOFTWARE\pelvovo\ClickToDial\MyIPPhone", MyIPPhone.Text)
        RegWrite("HKCU\SOFTWARE\pelvovo\ClickToDial\MyExternalLine", MyExternalLine.Text)
        RegWrite("HKCU\SOFTWARE\pelvovo\ClickToDial\InternPrefix", InternPrefix.Text)
        RegWrite("HKCU\SOFTWARE\pelvovo\ClickToDial\MyCountry", MyCountry.Text)
        RegWrite("HKCU\SOFTWARE\pelvovo\ClickToDial\MyArea", MyArea.Text)
        RegWrite("HKCU\SOFTWARE\pelvovo\ClickToDial\MyTown", MyTown.Text)
        RegWrite("HKCU\SOFTWARE\pelvovo\ClickToDial\MyKey", MyKey.Text)
        RegWrite("HKCU\SOFTWARE\pelvovo\ClickToDial\IntNum", IntNum.Text)

        ' Check boxes are saved as the strings "YES" or "NO".
        If V9Phone.Checked = True Then
            RegWrite("HKCU\SOFTWARE\pelvovo\ClickToDial\V9", "YES")
        Else
            RegWrite("HKCU\SOFTWARE\pelvovo\ClickToDial\V9", "NO")
        End If

        If Citrix.Checked = True Then
            RegWrite("HKCU\SOFTWARE\pelvovo\ClickToDial\Citrix", "YES")
        Else
            RegWrite("HKCU\SOFTWARE\pelvovo\ClickToDial\Citrix", "NO")
        End If

        Form1.WebBrowser1.Tag = 1
        ' Hide rather than Close keeps this form instance and its control values in place.
        Hide()
    End Sub

    Private Sub Setup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        MyIPPhone.Text = RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\MyIPPhone")
        MyExternalLine.Text = RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\MyExternalLine")
        InternPrefix.Text = RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\InternPrefix")
        MyCountry.Text = RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\MyCountry")
        MyArea.Text = RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\MyArea")
        MyTown.Text = RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\MyTown")
        MyKey.Text = RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\MyKey")
        IntNum.Text = RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\IntNum")

        Dim Save As String
        Save = RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\V9")
        ' Only the exact string "YES" checks the box; "NO", an empty string or a missing value
        ' leaves it unchecked.
        If Save = "YES" Then
            V9Phone.Checked = True
        Else
            V9Phone.Checked = False
        End If

        Save = RegRead("HKCU\SOFTWARE\pelvovo\ClickToDial\Citrix")
        If Save = "YES" Then
            Citrix.Checked = True
        Else
            Citrix.Checked = False
        End If


    End Sub

End Class
