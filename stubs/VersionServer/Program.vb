' Stand-in for the vendor's version server (the program's VersionTxtFileLink, read by
' VersionUpdate_Frm and at Main_Frm's start): serves the version text given on the command line
' at http://127.0.0.1:PORT/Version.txt until stopped.
'   mono VersionServer.exe PORT VERSIONTEXT
Imports System.Net
Imports System.Text

Module Program
    Sub Main(args As String())
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("Serving """ & args(1) & """ at http://127.0.0.1:" & args(0) & "/Version.txt")
        Do
            Dim context = listener.GetContext()
            If context.Request.Url.AbsolutePath = "/Version.txt" Then
                Dim body = Encoding.UTF8.GetBytes(args(1))
                context.Response.ContentLength64 = body.Length
                context.Response.OutputStream.Write(body, 0, body.Length)
            Else
                context.Response.StatusCode = 404
            End If
            context.Response.Close()
        Loop
    End Sub
End Module
