' Stand-in for the support mail server (mail.helpdesk.example, port 25) that VHAST's EMail form sends
' to through System.Net.Mail.SmtpClient. A small SMTP listener on 127.0.0.1: it speaks EHLO/HELO, MAIL
' FROM, RCPT TO, DATA, RSET, NOOP and QUIT, writes each message it accepts to a .eml file (X-Sender and
' X-Receiver lines, then the message as sent) and keeps listening.
' Arguments: [port, default 2525] [output folder, default the current folder] [messages after which it
' exits, default none].
Module Program

    Private outDir As String
    Private maxMessages As Integer
    Private received As Integer
    Private ReadOnly finished As New ManualResetEvent(False)
    Private ReadOnly latin1 As Text.Encoding = Text.Encoding.GetEncoding(28591)

    Sub Main(ByVal args() As String)
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 2525)
        outDir = IO.Path.GetFullPath(If(args.Length > 1, args(1), "."))
        maxMessages = If(args.Length > 2, CInt(args(2)), 0)
        Directory.CreateDirectory(outDir)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SMTP stand-in listening on 127.0.0.1:{0}, writing messages to {1}", port, outDir)
        Dim acceptor As New Thread(Sub()
                                       Do
                                           Dim client As TcpClient = listener.AcceptTcpClient()
                                           Dim session As New Thread(Sub() Serve(client))
                                           session.IsBackground = True
                                           session.Start()
                                       Loop
                                   End Sub)
        acceptor.IsBackground = True
        acceptor.Start()
        finished.WaitOne()
        listener.Stop()
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Using reader As New StreamReader(client.GetStream(), latin1), writer As New StreamWriter(client.GetStream(), latin1)
            writer.NewLine = vbCrLf
            writer.AutoFlush = True
            writer.WriteLine("220 localhost SMTP stand-in ready")
            Dim sender As String = Nothing
            Dim recipients As New List(Of String)
            Do
                Dim line As String = reader.ReadLine()
                If line Is Nothing Then Exit Do
                Select Case line.Split(" "c)(0).ToUpperInvariant()
                    Case "EHLO", "HELO"
                        ' EHLO gets a single 250 line that advertises no extensions, unlike a mail
                        ' server offering STARTTLS or AUTH, so only a client set for neither SSL
                        ' nor credentials gets through.
                        writer.WriteLine("250 localhost")
                    Case "MAIL"
                        ' Any sender and recipient text is taken as given and never refused,
                        ' unlike a relay server that checks addresses.
                        sender = Address(line)
                        recipients.Clear()
                        writer.WriteLine("250 OK")
                    Case "RCPT"
                        If sender Is Nothing Then writer.WriteLine("503 MAIL first") : Continue Do
                        recipients.Add(Address(line))
                        writer.WriteLine("250 OK")
                    Case "DATA"
                        If recipients.Count = 0 Then writer.WriteLine("503 RCPT first") : Continue Do
                        writer.WriteLine("354 End data with <CRLF>.<CRLF>")
                        Dim message As New Text.StringBuilder
                        line = reader.ReadLine()
                        Do Until line Is Nothing OrElse line = "."
                            ' Dot-unstuffing: a leading dot the client doubled is dropped.
                            message.Append(If(line.StartsWith("."), line.Substring(1), line)).Append(vbCrLf)
                            line = reader.ReadLine()
                        Loop
                        If line Is Nothing Then Exit Do
                        Save(sender, recipients, message.ToString())
                        writer.WriteLine("250 OK message accepted")
                        sender = Nothing
                        recipients.Clear()
                    Case "RSET"
                        sender = Nothing
                        recipients.Clear()
                        writer.WriteLine("250 OK")
                    Case "NOOP"
                        writer.WriteLine("250 OK")
                    Case "QUIT"
                        writer.WriteLine("221 Bye")
                        Exit Do
                    Case Else
                        ' AUTH, STARTTLS, VRFY and every other verb not listed above get 502 here.
                        writer.WriteLine("502 Command not implemented")
                End Select
            Loop
        End Using
        client.Close()
        If maxMessages > 0 AndAlso received >= maxMessages Then finished.Set()
    End Sub

    ' The address between < and > of "MAIL FROM:<a@b> ..." or "RCPT TO:<a@b>".
    Private Function Address(ByVal line As String) As String
        Dim text As String = line.Substring(line.IndexOf(":"c) + 1).Trim()
        If text.StartsWith("<") AndAlso text.Contains(">") Then text = text.Substring(1, text.IndexOf(">"c) - 1)
        Return text
    End Function

    Private Sub Save(ByVal sender As String, ByVal recipients As List(Of String), ByVal message As String)
        SyncLock finished
            received += 1
            Dim path As String = IO.Path.Combine(outDir, String.Format("{0:yyyyMMdd-HHmmss}-{1}.eml", Date.Now, received))
            Dim head As String = "X-Sender: " & sender & vbCrLf & String.Concat(recipients.Select(Function(r) "X-Receiver: " & r & vbCrLf))
            File.WriteAllText(path, head & message, latin1)
            Console.WriteLine("Message {0} from <{1}> to <{2}> written to {3}", received, sender, String.Join(">, <", recipients), path)
        End SyncLock
    End Sub

End Module
