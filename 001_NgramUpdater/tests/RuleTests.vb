Imports System.IO

Public Class RuleTests

    <Fact>
    Public Sub ListsOnlyEnabledRowsThatAreMissingOrOutOfDate()
        Using run As New UpdaterRun
            File.Copy(run.Path("VistaControls.dll"), run.Path("Newer.dll"))        ' FileVersion 1.0.0.0
            File.Copy(run.Path("VistaControls.dll"), run.Path("Same.dll"))
            File.Copy(run.Path("System.Resources.Extensions.dll"), run.Path("Ten.dll"))   ' FileVersion 8.0.23.53103
            File.WriteAllText(run.Path("new.txt"), "local")
            ' Last written in 2020, before the row's MakeDate, so it is out of date. old.txt below
            ' is newer than MakeDate and keeps its local text.
            File.SetLastWriteTime(run.Path("new.txt"), #1/1/2020#)
            File.WriteAllText(run.Path("old.txt"), "local")
            File.SetLastWriteTime(run.Path("old.txt"), #1/1/2022#)
            run.AddRow("Sub", "F", "", "", "2021-01-01 00:00:00")
            For Each row In {("Newer.dll", "dll", ".", "1.0.0.1"), ("Same.dll", "dll", ".", "1.0.0.0"), ("Ten.dll", "dll", ".", "10.0.0.0"), ("new.txt", "txt", ".", "1.0"),
                             ("old.txt", "txt", ".", "1.0"), ("missing.txt", "txt", "Sub", "1.0")}
                run.AddRow(row.Item1, row.Item2, row.Item3, row.Item4, "2021-01-01 00:00:00", strContent:="served")
            Next
            ' Disabled rows are skipped even when the file is missing and the server has content
            ' for it.
            run.AddRow("off.txt", "txt", ".", "1.0", "2021-01-01 00:00:00", blnEnabled:=False, strContent:="served")
            run.Start("TEST", "start.sh")

            Assert.True(UpdaterRun.WaitFor(AddressOf run.Exited, 40))
            Assert.Equal("served", File.ReadAllText(run.Path("Newer.dll")))
            Assert.NotEqual("served", File.ReadAllText(run.Path("Same.dll")))
            Assert.Equal("served", File.ReadAllText(run.Path("Ten.dll")))
            Assert.Equal("served", File.ReadAllText(run.Path("new.txt")))
            Assert.Equal("local", File.ReadAllText(run.Path("old.txt")))
            Assert.Equal("served", File.ReadAllText(run.Path("Sub/missing.txt")))
            Assert.False(File.Exists(run.Path("off.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub RefusesNamesThatLeaveTheProgramFolder()
        Using run As New UpdaterRun
            Directory.CreateDirectory(Path.Combine(run.Root, "app2"))
            run.AddRow("..\outside", "F", "", "", "2021-01-01 00:00:00")
            run.AddRow("..\escape.txt", "txt", ".", "1.0", "2021-01-01 00:00:00")
            run.AddRow("up.txt", "txt", "..", "1.0", "2021-01-01 00:00:00", strContent:="served")
            run.AddRow("beside.txt", "txt", "..\app2", "1.0", "2021-01-01 00:00:00", strContent:="served")
            run.Start("TEST", "start.sh")

            Assert.True(UpdaterRun.WaitFor(AddressOf run.Exited, 40))
            Assert.Equal("-A", run.Program())
            ' Root must still hold only the folders the test made. No outside folder and no
            ' escape.txt may appear beside them.
            Assert.Equal({"app", "app2", "site"}, Directory.GetFileSystemEntries(run.Root).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
            Assert.Empty(Directory.GetFiles(Path.Combine(run.Root, "app2")))
            ' The Update folder may be missing or empty, but must not hold any download from the
            ' refused rows.
            Assert.False(Directory.Exists(run.Path("Update")) AndAlso Directory.GetFiles(run.Path("Update")).Any())
        End Using
    End Sub
End Class
