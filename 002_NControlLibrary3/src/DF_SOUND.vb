Imports System.IO
Imports System.Threading
Imports System.Runtime.InteropServices

''' <summary>
''' Module-level state is shared by every caller, and PlayStatus allows only one playback thread at
''' a time.
''' </summary>
Public Module DF_SOUND
    Private Const SND_APPLICATION = &H80 ' look for application specific association
    Private Const SND_ASYNC = &H1 ' play asynchronously
    Private Const SND_NOSTOP = &H10 ' don't stop any currently playing sound
    Private Const SND_FILENAME = &H20000 ' name is file name

    'DF_SOUND
    Private Const SND_NODEFAULT = 2
    Private Declare Function waveOutGetNumDevs Lib "winmm.dll" () As Int32 'wPlay Play Function
    Private Declare Function PlaySound Lib "winmm.dll" _
    Alias "sndPlaySoundA" (ByVal lpszName _
    As String, ByVal dwFlags As Int32) As Int32

    Private HasSound As Boolean = False  '사운드 카드 인식
    Private PlayStatus As Boolean = False '사운드 플레이 여부 상태
    Private CurrentFileName As String = "" '사운드 파일명 보관
    Private intRepeatCount As Integer = 1 '사운드 반복 횟수
    Public Event PlayerStop()

    Private Function IsSoundSupported() As Boolean
        If waveOutGetNumDevs() > 0 Then Return True Else Return False
    End Function
    Public Sub PlayEffect(ByVal FileName As String)
        fnPlayEffect(FileName, 1)
    End Sub

    '--------------------------------------------------------------------""
    '>   FUNCTION NAME  : fnPlayEffect
    '>   Description    : 효과음을 플레이(mp3, wav)
    '--------------------------------------------------------------------""
    Public Sub fnPlayEffect(ByVal FileName As String)
        fnPlayEffect(FileName, 1)

    End Sub

    Public Sub fnPlayEffect(ByVal FileName As String, ByVal inRepeatCount As Integer)

        '사운드 파일 Open

        Try
            ' A missing file or no output device returns quietly, and PlayerStop is not raised.
            If Not File.Exists(FileName) Then
                Exit Sub
                '파일을 읽을수 없습니다 .
            End If
            '사운드 카드 점검
            If Not IsSoundSupported() Then Exit Sub

            Dim MyThread As New Thread(AddressOf SoundOut)
            MyThread.IsBackground = True
            MyThread.Name = "Effect"
            CurrentFileName = FileName '파일명 보관
            intRepeatCount = inRepeatCount
            ' While a sound plays, a new call starts no thread and only replaces the file name and
            ' count. The running loop plays the new file on its next repeat, but its repeat count
            ' was fixed when the loop started.
            If PlayStatus = False Then
                PlayStatus = True
                MyThread.Start()
            End If
        Catch ex As Exception
        End Try
    End Sub
    '--------------------------------------------------------------------""
    '>   FUNCTION NAME  : StopEffect()
    '>   Description    : 효과음 플레이를 중지한다.
    '--------------------------------------------------------------------""
    Public Sub StopEffect()
        Try
            ' While a sound plays, a Nothing name stops it, and SoundOut raises PlayerStop when its
            ' loop ends.
            If PlayStatus Then
                PlayStatus = False
                PlaySound(Nothing, 0)
            Else
                RaiseEvent PlayerStop()
            End If
        Catch ex As Exception
        End Try
    End Sub

    '--------------------------------------------------------------------""
    '>   FUNCTION NAME  : SoundOut()
    '>   Description    : 사운드 파일 플레이
    '--------------------------------------------------------------------""
    Private Sub SoundOut()
        Try
            Dim i As Int32

            ' The device is checked again on the worker thread, so the Beep branch runs only if
            ' the device disappears after fnPlayEffect checked it.
            If IsSoundSupported() Then
                ' fnPlayEffect set PlayStatus before starting this thread.
                ' Without SND_ASYNC each call blocks until the file ends, which is why this runs
                ' on a background thread. A count of zero or less plays nothing but still raises
                ' PlayerStop.
                For i = 1 To intRepeatCount
                    If PlayStatus = False Then Exit For 'StopEffect
                    PlaySound(CurrentFileName, SND_NODEFAULT Or SND_FILENAME)
                Next
            Else
                Beep()
                Beep()
            End If

            ' This runs on the worker thread, so Windows Forms handlers must marshal to the UI
            ' thread. PlayStatus is already False while the handlers run.
            PlayStatus = False '사운드 파일 플레이 중지

            RaiseEvent PlayerStop()
        Catch ex As Exception
        End Try
    End Sub

End Module
