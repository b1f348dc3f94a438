''' <summary>
''' A stand-in for the bracket service, not the service itself: it lets Start Sync run on this
''' machine. Run as BracketService.exe PREFIX FOLDER, for example http://127.0.0.1:18080/ brackets.
''' It answers http_getStream.aspx?id=ID with the file ID.txt in FOLDER, the match on stream for
''' that bracket (seed 1, name 1, seed 2, name 2, then winnersRounds,currentRound, a line each) or
''' -1 once the bracket is over, and with 0 for an id that has no file.
''' </summary>
Module BracketService
    Sub Main(args As String())
        Dim listener As New HttpListener()
        listener.Prefixes.Add(args(0))
        listener.Start()
        Do
            Dim context = listener.GetContext()
            Try
                Dim bracket = Path.Combine(args(1), context.Request.QueryString("id") & ".txt")
                Dim answer = "0"
                If File.Exists(bracket) Then
                    ' Lines go out with CRLF breaks, since the client splits on vbNewLine.
                    answer = String.Join(vbCrLf, File.ReadAllLines(bracket))
                End If
                context.Response.ContentType = "text/plain; charset=utf-8"
                Dim bytes = Text.Encoding.UTF8.GetBytes(answer)
                context.Response.OutputStream.Write(bytes, 0, bytes.Length)
                context.Response.Close()
            Catch
                ' A file moved away mid-read, or a client that hangs up mid-reply (Stop Sync aborts
                ' its request), costs only that request.
            End Try
        Loop
    End Sub
End Module
