' Stand-in for the analytics collection server. It listens on 127.0.0.1, writes each hit it
' receives to the record file as one line, its parameters as sent, and answers 200.
' Usage: mono CollectServer.exe PORT RECORDFILE
Imports System.IO
Imports System.Net

Module CollectServer

    Sub Main(ByVal args() As String)
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("Recording hits on http://127.0.0.1:" & args(0) & "/ to " & args(1))
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Using reader As New StreamReader(context.Request.InputStream)
                File.AppendAllText(args(1), reader.ReadToEnd() & Environment.NewLine)
            End Using
            context.Response.StatusCode = 200
            context.Response.Close()
        Loop
    End Sub

End Module
