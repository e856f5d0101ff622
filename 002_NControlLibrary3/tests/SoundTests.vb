Imports System.Runtime.InteropServices

Public Class SoundTests
    Implements IDisposable

    ''' <summary>
    ''' Counts PlayerStop events; Wait succeeds once for each Release.
    ''' </summary>
    Private ReadOnly stops As New Threading.SemaphoreSlim(0)
    ''' <summary>
    ''' An empty temp file, which exists and can therefore be played.
    ''' </summary>
    Private ReadOnly file As String = IO.Path.GetTempFileName()

    ''' <summary>
    ''' dup and dup2 from libc redirect file descriptor 2, where native code writes its error
    ''' output.
    ''' </summary>
    <DllImport("libc")> Private Shared Function dup(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Shared Function dup2(ByVal fd As Integer, ByVal fd2 As Integer) As Integer
    End Function

    Public Sub New()
        ' PlayerStop is a shared event, so the handler is removed in Dispose, or later tests would
        ' release this instance's semaphore.
        AddHandler DF_SOUND.PlayerStop, AddressOf OnStop
    End Sub

    Private Sub OnStop()
        stops.Release()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler DF_SOUND.PlayerStop, AddressOf OnStop
        Threading.Thread.Sleep(100)             ' PlayStatus turns False just after PlayerStop
        IO.File.Delete(file)
    End Sub

    ' What the winmm stand-in writes to standard error while action runs.
    Private Shared Function StandardError(ByVal action As Action) As String
        Dim strPath As String = IO.Path.GetTempFileName()
        ' The saved copy of descriptor 2 is restored in Finally, so error output returns to normal
        ' even if action throws.
        Dim saved As Integer = dup(2)
        Using log As New IO.FileStream(strPath, IO.FileMode.Create)
            dup2(log.SafeFileHandle.DangerousGetHandle().ToInt32(), 2)
            Try
                action()
            Finally
                dup2(saved, 2)
            End Try
        End Using
        ' Read after the stream is closed, so all of the output is in the file.
        Return IO.File.ReadAllText(strPath)
    End Function

    <Fact>
    Public Sub PlaysAnExistingFileCountTimesThenRaisesPlayerStop()
        Dim output As String = StandardError(Sub()
                                                 DF_SOUND.fnPlayEffect(file, 3)
                                                 Assert.True(stops.Wait(5000))
                                             End Sub)
        ' Splitting on the play line gives one more piece than there are matches: three plays give
        ' four pieces.
        Assert.Equal(3, output.Split({"winmm stand-in: play " & file}, StringSplitOptions.None).Length - 1)

        ' Lets the first run finish settling before PlayEffect starts another sound.
        Threading.Thread.Sleep(100)
        DF_SOUND.PlayEffect(file)
        Assert.True(stops.Wait(5000))
    End Sub

    <Fact>
    Public Sub MissingFileReturnsQuietlyWithoutPlayerStop()
        DF_SOUND.fnPlayEffect(file & ".missing")

        ' A missing file returns without playing, so no PlayerStop arrives within 500 ms.
        Assert.False(stops.Wait(500))
    End Sub

    <Fact>
    Public Sub StopEffectRaisesPlayerStop()
        DF_SOUND.StopEffect()

        ' With nothing playing, StopEffect raises PlayerStop at once, before the call returns.
        Assert.True(stops.Wait(0))

        ' While a sound plays: it stops, and so do the repeats left.
        Dim output As String = StandardError(Sub()
                                                 DF_SOUND.fnPlayEffect(file, 3)
                                                 Threading.Thread.Sleep(100)
                                                 DF_SOUND.StopEffect()
                                                 Assert.True(stops.Wait(5000))
                                                 ' Waits long enough for any remaining repeat to show
                                                 ' up in the output if it ran.
                                                 Threading.Thread.Sleep(1000)
                                             End Sub)
        Assert.Contains("winmm stand-in: stop", output)
        ' Only the first of the three plays starts.
        Assert.Equal(1, output.Split({"winmm stand-in: play"}, StringSplitOptions.None).Length - 1)
    End Sub
End Class
