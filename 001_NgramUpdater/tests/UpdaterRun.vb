''' <summary>
''' One run of the built updater as its users start it: a temporary program folder holding the
''' updater and a start.sh that records its arguments, a site written by the test, and the update
''' server stand-in serving it, reached through http_proxy.
''' </summary>
Public Class UpdaterRun
    Implements IDisposable

    ''' <summary>
    ''' The test output folder, which holds the built updater, its libraries, libuser32.so and
    ''' server.py.
    ''' </summary>
    Private Shared ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' A fresh GUID folder per run keeps runs apart; Dispose deletes it with everything in it.
    ''' </summary>
    Public ReadOnly Root As String = IO.Path.Combine(IO.Path.GetTempPath(), "updater-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly App As String = IO.Path.Combine(Root, "app")
    Private ReadOnly Site As String = IO.Path.Combine(Root, "site")
    ''' <summary>
    ''' UpdateList elements built by AddRow. They are written out only in Start, so every AddRow
    ''' call must come before Start.
    ''' </summary>
    Private ReadOnly rows As New Text.StringBuilder
    ''' <summary>
    ''' Filled from ErrorDataReceived on another thread, so each read and write takes a lock on it.
    ''' </summary>
    Private ReadOnly errors As New Text.StringBuilder
    Private server, updater As Process

    Public Sub New()
        IO.Directory.CreateDirectory(App)
        IO.Directory.CreateDirectory(IO.Path.Combine(Site, "files"))
        IO.Directory.CreateDirectory(IO.Path.Combine(Site, "AutoUpdate"))
        ' Every System.*.dll in the output folder is copied along with the three named files, so
        ' the updater runs with the same libraries it was built against.
        For Each strName As String In {"NgramUpdater.exe", "VistaControls.dll", "libuser32.so"}.Concat(IO.Directory.GetFiles(Bin, "System.*.dll").Select(AddressOf IO.Path.GetFileName))
            IO.File.Copy(IO.Path.Combine(Bin, strName), IO.Path.Combine(App, strName))
        Next
        ' start.sh takes the place of the program started after the update. started.txt is a
        ' relative path, so it lands in the working directory that Program reads from.
        IO.File.WriteAllText(Path("start.sh"), "#!/bin/sh" & vbLf & "echo ""$@"" > started.txt" & vbLf)
        ' File.WriteAllText does not set the execute bit, and the updater must be able to run the
        ' script.
        Process.Start("chmod", "+x " & Path("start.sh")).WaitForExit()
    End Sub

    Public Function Path(ByVal strName As String) As String
        Return IO.Path.Combine(App, strName)
    End Function

    ''' <summary>Adds an UpdateList row; content, where given, is served as the row's file.</summary>
    Public Sub AddRow(ByVal strName As String, ByVal strType As String, ByVal strLocation As String, ByVal strVersion As String,
                      ByVal strDate As String, Optional ByVal blnEnabled As Boolean = True, Optional ByVal strContent As String = Nothing)
        ' ObjectSize is the content length in KB rounded down, plus one. With no content it is 0 \
        ' 1024 + 1 = 1; with 1,500,000 characters it is 1464 + 1 = 1465. EnableTF is written as
        ' True or False.
        rows.Append($"<UpdateList><ObjectName>{strName}</ObjectName><ObjectType>{strType}</ObjectType><ObjectSize>{If(strContent, "").Length \ 1024 + 1}</ObjectSize>" &
                    $"<Location>{strLocation}</Location><Version>{strVersion}</Version><MakeDate>{strDate}</MakeDate><EnableTF>{blnEnabled}</EnableTF></UpdateList>")
        ' A row without content gets no file on the server, so a download of it finds nothing.
        If strContent IsNot Nothing Then IO.File.WriteAllText(IO.Path.Combine(Site, "files", strName), strContent)
    End Sub

    ''' <summary>Starts the server and then `mono NgramUpdater.exe args` in the program folder.</summary>
    Public Sub Start(ParamArray args() As String)
        ' The schedule always holds just the TEST project, so any other code passed to Start is
        ' unknown to the updater.
        IO.File.WriteAllText(IO.Path.Combine(Site, "AutoUpdate", "UpdateSchedule.xml"),
            "<UpdateSchedule><Project><CodeName>TEST</CodeName><ProjectName>Test</ProjectName><XmlAddress>http://updates.example/UpdateList.xml</XmlAddress></Project></UpdateSchedule>")
        IO.File.WriteAllText(IO.Path.Combine(Site, "UpdateList.xml"),
            $"<UpdateInfo><UpdateConfig><DownloadPath>http://updates.example/files/</DownloadPath><SetupFile>Setup.exe</SetupFile></UpdateConfig>{rows}</UpdateInfo>")

        ' Binding to port 0 lets the system choose a free port. The listener is stopped at once so
        ' the server can bind that port.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        listener.Stop()
        server = Process.Start(New ProcessStartInfo("python3", $"""{IO.Path.Combine(Bin, "server.py")}"" {port} ""{Site}""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Blocks until the server writes its first line, so the updater does not start before the
        ' server does.
        server.StandardOutput.ReadLine()

        Dim info As New ProcessStartInfo("mono", "NgramUpdater.exe " & String.Join(" ", args)) With {.WorkingDirectory = App, .UseShellExecute = False, .RedirectStandardError = True}
        ' Makes Mono resolve Windows-style paths, with backslashes and any letter case, on this
        ' file system.
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        ' Sends the updater's web requests to the local server, whatever host the schedule and
        ' list name.
        info.EnvironmentVariables("http_proxy") = "http://127.0.0.1:" & port
        updater = Process.Start(info)
        ' The handler is attached before BeginErrorReadLine, so no line is lost.
        AddHandler updater.ErrorDataReceived, Sub(s, e)
                                                  SyncLock errors
                                                      errors.AppendLine(e.Data)
                                                  End SyncLock
                                              End Sub
        updater.BeginErrorReadLine()
    End Sub

    Public ReadOnly Property StandardError As String
        Get
            SyncLock errors
                Return errors.ToString()
            End SyncLock
        End Get
    End Property

    Public Function Exited() As Boolean
        Return updater.HasExited
    End Function

    ''' <summary>The arguments start.sh was started with, or Nothing.</summary>
    Public Function Program() As String
        ' Trimming drops the newline echo adds, so a run started with -A gives "-A".
        Return If(IO.File.Exists(Path("started.txt")), IO.File.ReadAllText(Path("started.txt")).Trim(), Nothing)
    End Function

    ''' <summary>
    ''' The condition is checked before the time limit, so a condition that is already true wins
    ''' even at zero seconds. It is polled every 200 ms, about 100 times for 20 seconds.
    ''' </summary>
    Public Shared Function WaitFor(ByVal condition As Func(Of Boolean), ByVal intSeconds As Integer) As Boolean
        Dim limit As Date = Now.AddSeconds(intSeconds)
        Do Until condition()
            If Now > limit Then Return False
            Threading.Thread.Sleep(200)
        Loop
        Return True
    End Function

    ''' <summary>Each X window on the display as "id name"; each control of the form is a window named by its text.</summary>
    Public Shared Function Windows() As String()
        ' Lists every window whose name matches any character, one "id name" line each, using
        ' xdotool.
        Dim info As New ProcessStartInfo("sh", "-c ""for w in $(xdotool search --name .); do echo $w $(xdotool getwindowname $w); done""") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(info)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function

    Public Shared Function Window(ByVal strText As String) As String
        ' Returns Nothing when no window name ends in a space followed by strText.
        Return Windows().FirstOrDefault(Function(w) w.EndsWith(" " & strText))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Each process is killed and waited for before Root is deleted, so no file in it is still
        ' held open.
        For Each p As Process In {updater, server}
            Try
                p.Kill()
            Catch ex As InvalidOperationException       ' exited already
            End Try
            p.WaitForExit()
        Next
        IO.Directory.Delete(Root, True)
    End Sub
End Class
