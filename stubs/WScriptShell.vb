''' <summary>
''' Stand-in for the Windows Script Host's WScript.Shell object, which has no COM here: Mono's
''' CreateObject("WScript.Shell") makes this class of the program by its ProgId. It keeps the values
''' in the registry that Mono provides (files under ~/.mono/registry). Paths are
''' HIVE\key\...\valueName, the hive as HKCU or by its full name.
''' </summary>
<System.Runtime.InteropServices.ProgId("WScript.Shell")> _
Public Class WScriptShell

    ''' <summary>
    ''' A missing key or value raises an error, as on Windows.
    ''' </summary>
    Public Function RegRead(ByVal Path As String) As Object
        RegRead = Microsoft.Win32.Registry.GetValue(KeyName(Path), ValueName(Path), Nothing)
        If RegRead Is Nothing Then
            Err.Raise(5, "WScript.Shell", "Unable to open registry key """ & Path & """ for reading.")
        End If
    End Function

    ''' <summary>
    ''' Values are kept as strings, REG_SZ, the only type the program writes.
    ''' </summary>
    Public Sub RegWrite(ByVal Path As String, ByVal Value As Object, Optional ByVal Type As String = "REG_SZ")
        Microsoft.Win32.Registry.SetValue(KeyName(Path), ValueName(Path), Value, Microsoft.Win32.RegistryValueKind.String)
    End Sub

    Private Function KeyName(ByVal Path As String) As String
        KeyName = Left(Path, InStrRev(Path, "\") - 1)
        If KeyName Like "HKCU\*" Then
            KeyName = "HKEY_CURRENT_USER" & Mid(KeyName, 5)
        End If
    End Function

    Private Function ValueName(ByVal Path As String) As String
        ValueName = Mid(Path, InStrRev(Path, "\") + 1)
    End Function
End Class
