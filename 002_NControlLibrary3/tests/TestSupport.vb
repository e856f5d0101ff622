''' <summary>
''' Helpers shared by the library tests. CloseMessageBoxes closes each modal dialog that opens
''' during a call and returns the dialog titles. ErrorLog reads the library's error log from the
''' test output folder. SmtpSink is a small SMTP server on a background thread that records each
''' mail's envelope recipients and data in order. FreePort returns a loopback port with nothing
''' listening on it, for tests that need a connection to fail.
''' </summary>
Module TestSupport
    ''' <summary>Closes each modal box that opens while action runs and returns their titles.</summary>
    Function CloseMessageBoxes(ByVal action As Action) As List(Of String)
        Dim titles As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread, and the message box's modal loop keeps
        ' pumping messages, so Tick still runs while action waits on a box.
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       ' Only modal forms are closed, so the forms a test shows
                                       ' itself stay open.
                                       If f.Modal Then titles.Add(f.Text) : f.Close()
                                   Next
                               End Sub
            t.Start()
            action()
        End Using
        Return titles
    End Function

    Function ErrorLog() As String
        Dim strPath As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NControlErrorReport.log")
        ' Returns an empty string when there is no log yet, so callers can take its length before
        ' a run and use Substring afterwards.
        Return If(IO.File.Exists(strPath), IO.File.ReadAllText(strPath), "")
    End Function

    ''' <summary>
    ''' A local SMTP server that keeps each mail's envelope recipients and data. (netDumbster drops
    ''' the connection under Mono when a mail has an attachment.)
    ''' </summary>
    Class SmtpSink
        Implements IDisposable
        Private ReadOnly listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ''' <summary>
        ''' Filled on the server thread and read by the tests, so it uses a concurrent queue.
        ''' </summary>
        Public ReadOnly Mails As New Concurrent.ConcurrentQueue(Of (Recipients As List(Of String), Data As String))

        Public Sub New()
            listener.Start()
            ' A background thread, so the blocked accept loop never keeps the test process alive.
            Dim t As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
            t.Start()
        End Sub

        Public ReadOnly Property Port As Integer
            Get
                Return CType(listener.LocalEndpoint, Net.IPEndPoint).Port
            End Get
        End Property

        Private Sub Serve()
            ' When Dispose stops the listener, AcceptTcpClient throws, and the empty Catch ends
            ' the thread.
            Try
                Do
                    ' Connections are served one at a time, each until QUIT or until the client
                    ' closes the stream.
                    Using client As Net.Sockets.TcpClient = listener.AcceptTcpClient(),
                          reader As New IO.StreamReader(client.GetStream()),
                          writer As New IO.StreamWriter(client.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
                        Dim recipients As New List(Of String)
                        writer.WriteLine("220 sink")
                        Dim line As String = reader.ReadLine()
                        Do While line IsNot Nothing AndAlso Not line.StartsWith("QUIT")
                            ' "RCPT TO:" is 8 characters, so "RCPT TO:<a@b>" gives "a@b" after
                            ' trimming the brackets and spaces.
                            If line.StartsWith("RCPT TO:") Then recipients.Add(line.Substring(8).Trim("<"c, ">"c, " "c))
                            If line.StartsWith("DATA") Then
                                writer.WriteLine("354 go on")
                                Dim data As New Text.StringBuilder
                                line = reader.ReadLine()
                                ' The mail data ends at a line holding only a dot; each line
                                ' before it is kept as received.
                                Do Until line = "."
                                    data.AppendLine(line)
                                    line = reader.ReadLine()
                                Loop
                                Mails.Enqueue((recipients, data.ToString()))
                                ' A new list for each mail, so each queued mail keeps only its own
                                ' recipients.
                                recipients = New List(Of String)
                            End If
                            ' Every other command gets a plain 250, which is enough for the client
                            ' to go on, including after the data ends.
                            writer.WriteLine("250 ok")
                            line = reader.ReadLine()
                        Loop
                        writer.WriteLine("221 bye")
                    End Using
                Loop
            Catch
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            listener.Stop()
        End Sub
    End Class

    Function FreePort() As Integer
        ' Binds to port 0 and releases the port at once, so connections to the returned port are
        ' refused.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Return port
    End Function
End Module
