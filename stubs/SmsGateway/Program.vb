' Stand-in for the hospital's SMS gateway, an outside server that cannot be had here.
' Usage: SmsGateway PORT OUTBOX. Listens on 127.0.0.1:PORT; a GET with Mobileno and Message
' appends "time<TAB>number<TAB>message" to the OUTBOX file and answers 200, any other request 400.

Module Program
    Sub Main(args As String())
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("SMS gateway stand-in on port " & args(0) & ", outbox " & args(1))
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim mobile As String = context.Request.QueryString("Mobileno")
            Dim message As String = context.Request.QueryString("Message")
            If context.Request.HttpMethod = "GET" AndAlso Not String.IsNullOrEmpty(mobile) AndAlso Not String.IsNullOrEmpty(message) Then
                File.AppendAllText(args(1), DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & mobile & vbTab & message.Replace(vbLf, " ") & vbLf)
                context.Response.StatusCode = 200
            Else
                context.Response.StatusCode = 400
            End If
            context.Response.Close()
        Loop
    End Sub
End Module
