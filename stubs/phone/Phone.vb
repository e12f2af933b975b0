''' <summary>
''' Stand-in for the IP phone that ClicktoDial drives over its HTTP interface; the phone is a device
''' and is not rebuilt. It listens on 127.0.0.1 at the port given on its command line, answers the
''' four commands the program sends, and prints each command it gets and what it did, one line each.
''' </summary>
Module Phone

    Sub Main(ByVal Args() As String)
        Dim Listener As New System.Net.HttpListener
        Dim Calls As New List(Of String)
        Dim LastCall As Integer
        Listener.Prefixes.Add("http://127.0.0.1:" & Args(0) & "/")
        Listener.Start()
        Do
            Dim Context As System.Net.HttpListenerContext = Listener.GetContext()
            Dim Command As String = Uri.UnescapeDataString(Context.Request.RawUrl)
            Dim Parts As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(Command,
                "^/!mod cmd PHONE APP (dial|xml-dial /op dial /dest|drop|xml-calls /op drop /id) ?(\S*)$")
            Dim Handle As String = Parts.Groups(2).Value
            Dim Reply As String = "<HTML><BODY>OK</BODY></HTML>"
            Dim Did As String
            If Not Parts.Success Then
                Did = "unknown command"
            ElseIf Parts.Groups(1).Value Like "*dial*" Then
                LastCall += 1
                Calls.Add(CStr(LastCall))
                Did = "dialling " & Handle & ", call " & LastCall
                If Parts.Groups(1).Value = "dial" Then
                    Reply = "<HTML><BODY><PRE>" & LastCall & vbCrLf & "</PRE></BODY></HTML>"
                Else
                    Reply = "<calls><call id='" & LastCall & "'/></calls>"
                End If
            ElseIf Calls.Remove(Handle) Then
                Did = "call " & Handle & " dropped"
            Else
                Did = "no call " & Handle
            End If
            Console.WriteLine(Command & " -> " & Did)
            Dim Bytes() As Byte = System.Text.Encoding.ASCII.GetBytes(Reply)
            Context.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
            Context.Response.Close()
        Loop
    End Sub
End Module
