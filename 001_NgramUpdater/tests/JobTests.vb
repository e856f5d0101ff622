Imports System.IO

Public Class JobTests
    ''' <summary>
    ''' Used as the WaitFor limit for runs that must get through the whole countdown and every
    ''' download and then exit; checks made before the countdown ends use shorter limits.
    ''' </summary>
    Private Const Done As Integer = 40          ' seconds: the countdown of 10, then the downloads

    <Fact>
    Public Sub StartCreatesFolderRowsAndCountsDown()
        Using run As New UpdaterRun
            run.AddRow("Data", "F", "", "", "2026-01-01")
            run.AddRow("a.txt", "txt", "Data", "1.0", "2026-01-01", strContent:="served a")
            run.Start("TEST", "start.sh")

            ' Window matches a window name by its ending after a space, so the expected text must
            ' include everything shown, such as the leading asterisk.
            Assert.True(UpdaterRun.WaitFor(Function() UpdaterRun.Window("업데이트 목록을 초기화하였습니다.") IsNot Nothing, 20))
            Assert.True(UpdaterRun.WaitFor(Function() UpdaterRun.Window("*8초 후 자동으로 업데이트가 시작됩니다.") IsNot Nothing, 5))
            Assert.True(Directory.Exists(run.Path("Data")))
            Assert.False(run.Exited())
            Assert.False(File.Exists(run.Path("Data/a.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateMovesEachFileToItsLocationAndStartsTheProgram()
        ' A process named like holder.txt that stays after Kill (a zombie): the move waits for it, and the window answers a click meanwhile.
        Dim holder As Process = Process.Start("python3", "-c ""import os,time;os.fork() or os.write(os.open('/proc/self/comm',1),b'holder') and os._exit(0);time.sleep(99)""")
        Using run As New UpdaterRun
            run.AddRow("Data", "F", "", "", "2026-01-01")
            ' Location "." puts the file in the program folder itself, and Data puts it in the
            ' folder created by the first row.
            run.AddRow("a.txt", "txt", ".", "1.0", "2026-01-01", strContent:="served a")
            run.AddRow("b.bin", "bin", "Data", "1.0", "2026-01-01", strContent:=New String("b"c, 1500000))  ' 1,465 KB: FormatComma and CInt
            run.AddRow("holder.txt", "txt", ".", "1.0", "2026-01-01", strContent:="served holder")
            run.Start("TEST", "start.sh")

            ' b.bin in Data is the first sign that files have left the Update folder for their
            ' locations.
            Assert.True(UpdaterRun.WaitFor(Function() File.Exists(run.Path("Data/b.bin")), Done))
            Threading.Thread.Sleep(1000)                ' past the pause after b.bin, into the wait for holder
            ' The window id is the first word of the "id name" line that Window returns. Clicking
            ' while the updater waits on holder.txt shows the form still handles input during that
            ' wait.
            Process.Start("xdotool", $"mousemove --window {UpdaterRun.Window("자동 업데이터").Split(" "c)(0)} 300 100 click 1").WaitForExit()
            ' The libuser32.so copied beside the updater writes each call it gets to standard
            ' error, which UpdaterRun collects.
            Assert.True(UpdaterRun.WaitFor(Function() run.StandardError.Contains("SendMessageA"), 2))
            Assert.True(UpdaterRun.WaitFor(AddressOf run.Exited, Done))
            ' holder.txt is replaced and the updater exits while the zombie still exists, so the
            ' wait for a process with the file's name ends on its own.
            Assert.Equal("served holder", File.ReadAllText(run.Path("holder.txt")))
            holder.Kill()
            ' start.sh writes its arguments to started.txt, so "-A" shows the program was started
            ' with that argument after the update.
            Assert.Equal("-A", run.Program())
            Assert.Equal("served a", File.ReadAllText(run.Path("a.txt")))
            Assert.Equal(1500000, New FileInfo(run.Path("Data/b.bin")).Length)
            ' The Update folder ends up with no files, so each downloaded file was moved out of
            ' it, not copied.
            Assert.Empty(Directory.GetFiles(run.Path("Update")))
            Assert.False(File.Exists(run.Path("ErrorReports.log")))
        End Using
    End Sub

    <Fact>
    Public Sub UnknownCodeFailsAndStillStartsTheProgram()
        Using run As New UpdaterRun
            run.AddRow("a.txt", "txt", ".", "1.0", "2026-01-01", strContent:="served a")
            run.Start("NOPE", "start.sh")

            Assert.True(UpdaterRun.WaitFor(AddressOf run.Exited, 20))
            Assert.Equal("-A", run.Program())
            Assert.False(File.Exists(run.Path("a.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub RestoreModeDeletesTheProgramsAndDownloadsThemAgain()
        Using run As New UpdaterRun
            ' Up to date: without -R neither would be listed (RuleTests).
            File.Copy(run.Path("VistaControls.dll"), run.Path("Main.exe"))
            File.Copy(run.Path("VistaControls.dll"), run.Path("NControlLibrary3.dll"))
            run.AddRow("Main.exe", "exe", ".", "1.0.0.0", "2026-01-01", strContent:="served main")
            run.AddRow("NControlLibrary3.dll", "dll", ".", "1.0.0.0", "2026-01-01", strContent:="served library")
            run.Start("TEST", "start.sh", "-R")

            Assert.True(UpdaterRun.WaitFor(AddressOf run.Exited, Done))
            Assert.Equal("served main", File.ReadAllText(run.Path("Main.exe")))
            Assert.Equal("served library", File.ReadAllText(run.Path("NControlLibrary3.dll")))
            ' After a restore run, the updater's own executable is expected to be gone, while
            ' VistaControls.dll, which has no row, is kept.
            Assert.False(File.Exists(run.Path("NgramUpdater.exe")))
            Assert.True(File.Exists(run.Path("VistaControls.dll")))
        End Using
    End Sub

    <Fact>
    Public Sub MouseDownOnTheWindowRunsTheDragThroughTheUser32StandIn()
        Using run As New UpdaterRun
            run.AddRow("a.txt", "txt", ".", "1.0", "2026-01-01", strContent:="served a")
            run.Start("TEST", "start.sh")
            ' Waiting for the 9-second label means the window is up and downloads have not begun,
            ' so the click lands on an idle form.
            Assert.True(UpdaterRun.WaitFor(Function() UpdaterRun.Window("*9초 후 자동으로 업데이트가 시작됩니다.") IsNot Nothing, 20))
            Dim strWindow As String = UpdaterRun.Window("자동 업데이터")

            Process.Start("xdotool", $"mousemove --window {strWindow.Split(" "c)(0)} 300 100 click 1").WaitForExit()

            ' The test expects the exact message and wParam that the form passes after
            ' ReleaseCapture, and that the drag does not end the run.
            Assert.True(UpdaterRun.WaitFor(Function() run.StandardError.Contains("SendMessageA msg=161 wParam=2"), 10))
            Assert.Contains("ReleaseCapture", run.StandardError)
            Assert.False(run.Exited())
        End Using
    End Sub
End Class
