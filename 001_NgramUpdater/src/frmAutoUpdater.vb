Imports System.IO

Public Class frmAutoUpdater
    ''' <summary>
    ''' dsInfo is used twice by fnInitUpdateList. It is first filled with the project index, then
    ''' Reset and refilled with the matched project's own update list, so its tables only describe
    ''' the project after that second read.
    ''' </summary>
    Dim dsInfo As New DataSet("UpdateList")         '원격 업데이트 리스트 XML DataSet
    ''' <summary>
    ''' Timer_Tick lowers this countdown by one on each tick, and the update starts when it reaches
    ''' zero.
    ''' </summary>
    Dim intAutoStartCount As Integer = 10           '자동업데이트 시작 카운트
    Dim gt As Threading.Thread                      '백그라운드 작업 스레드
    ''' <summary>
    ''' The worker thread downloads through wd while Timer_Display_Tick reads its progress counters
    ''' on the UI thread, so both share this one instance.
    ''' </summary>
    Dim wd As New WebDownloader

    ''' <summary>
    ''' These user32 calls let the MouseDown handler drag the window from any point on the form.
    ''' </summary>
    Private Declare Function ReleaseCapture Lib "user32" Alias "ReleaseCapture" () As Long
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' Sending WM_NCLBUTTONDOWN with HTCAPTION makes Windows treat the click as a press on the
    ''' title bar, which starts a normal window move.
    ''' </summary>
    Const WM_NCLBUTTONDOWN As Integer = &HA1
    Const HTCAPTION As Integer = 2

    '원격 노드가 편하도록 멤버 변수 설정
    Dim DownloadPath As String = String.Empty
    ''' <summary>
    ''' Both fields come from the first UpdateConfig row. DownloadPath is the source passed to
    ''' wd.fnDownLoad for every listed file.
    ''' </summary>
    Dim SetupFilePath As String = String.Empty

    ''' <summary>
    ''' A failed list goes straight to EndUpdateProcess, which starts LAST_PROCESS and terminates
    ''' the app. A successful list starts the auto-start countdown.
    ''' </summary>
    Private Sub frmAutoUpdater_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Restore mode deletes every .exe file and one named library DLL in the startup
            ' folder. InitFile then finds them missing and lists all of them for download.
            If RESTORE_MODE = True Then
                Dim sBasePath As String = System.Windows.Forms.Application.StartupPath
                Dim blnExcute As Boolean = False

                For Each fFile As String In System.IO.Directory.GetFiles(sBasePath)
                    blnExcute = False

                    ' InStr returns a nonzero position when the text is found, and VB treats that
                    ' as True. For "C:\App\Main.exe", the last four characters uppercased are
                    ' ".EXE", so the file is picked.
                    If fFile.Length > 3 AndAlso InStr(Microsoft.VisualBasic.Right(fFile, 4).ToUpper, ".EXE") Then
                        blnExcute = True
                    ElseIf fFile.Length > 20 AndAlso InStr(Microsoft.VisualBasic.Right(fFile, 20).ToUpper, "NCONTROLLIBRARY3.DLL") Then
                        blnExcute = True
                    End If

                    If blnExcute AndAlso IO.File.Exists(fFile) Then
                        Try
                            ' File.Delete throws on a read-only file, so the flag is cleared
                            ' first.
                            If (IO.File.GetAttributes(fFile) And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                                IO.File.SetAttributes(fFile, IO.FileAttributes.Normal)
                            End If
                            IO.File.Delete(fFile)
                        Catch ex As Exception
                            ErrorReports(Me.Text, ex)
                        End Try
                    End If
                Next

            End If
        Catch ex As Exception
            ErrorReports(Me.Text, ex)
        End Try

        Dim blnSuccess As Boolean = False
        Try
            blnSuccess = fnInitUpdateList()
            If blnSuccess = True Then
                Me.lblMent.Text = "업데이트 목록을 초기화하였습니다."
                Me.Timer.Start()
            Else
                Me.lblMent.Text = "업데이트 목록 초기화에 실패하였습니다."
                EndUpdateProcess()
            End If
        Catch ex As Exception
            ErrorReports(Me.Text, ex)
        End Try
    End Sub

    Private Sub frmAutoUpdater_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        Call ReleaseCapture()
        ' ReleaseCapture must come first so the mouse capture taken by the click does not block
        ' the move that follows.
        Call SendMessage(Me.Handle.ToInt32, WM_NCLBUTTONDOWN, HTCAPTION, 0)
    End Sub

#Region "프로그램 무결성 함수"
    ''' <summary>
    ''' The list is built in two stages: the index rows are matched against PROJECT_CODE, ignoring
    ''' case, and then the matched project's XML is read. The result is True only when a project was
    ''' found and its whole list was read without an exception.
    ''' </summary>
    Private Function fnInitUpdateList() As Boolean

        Dim blnSuccess As Boolean = False
        Dim strName As String = ""
        Dim strType As String = ""
        Dim strSize As String = ""
        Dim strLocation As String = ""
        Dim strVersion As String = ""
        Dim strDate As String = ""

        Try
            Dim dr As DataRow
            dsInfo.ReadXml("http://updates.example/AutoUpdate/UpdateSchedule.xml")
            For Each dr In dsInfo.Tables("Project").Rows
                ' If more than one index row matches, the last match wins.
                If dr.Item("CodeName").ToString.ToUpper = PROJECT_CODE.ToUpper Then
                    PROJECT_NAME = dr.Item("ProjectName").ToString
                    PROJECT_XML_ADDRESS = dr.Item("XmlAddress").ToString
                End If
            Next

            ' A non-empty PROJECT_NAME is taken as proof that a project was matched.
            If PROJECT_NAME.Length > 0 Then
                ' Reset drops the index tables and schema, so the project XML does not merge into
                ' them.
                dsInfo.Reset()
                dsInfo.ReadXml(PROJECT_XML_ADDRESS)

                Me.DownloadPath = dsInfo.Tables("UpdateConfig").Rows(0)("DownloadPath").ToString()
                Me.SetupFilePath = dsInfo.Tables("UpdateConfig").Rows(0)("SetupFile").ToString()

                For Each dr In dsInfo.Tables("UpdateList").Rows
                    ' CBool throws on text it cannot convert. The catch below then fails the whole
                    ' list, not just that row.
                    If CBool(dr("EnableTF")) = True Then
                        strName = dr.Item("ObjectName").ToString
                        strType = dr.Item("ObjectType").ToString
                        strSize = dr.Item("ObjectSize").ToString
                        strLocation = dr.Item("Location").ToString
                        strVersion = dr.Item("Version").ToString
                        strDate = dr.Item("MakeDate").ToString

                        ' Folder entries are created up front. Every other entry is checked
                        ' against the local file.
                        If strType = "F" Then
                            InitFolder(strLocation, strName)
                        Else
                            InitFile(strLocation, strName, strType, strSize, strVersion, strDate)
                        End If
                    End If
                Next
                blnSuccess = True
            Else
                blnSuccess = False
            End If
        Catch ex As Exception
            blnSuccess = False
            ErrorReports(Me.Text, ex)
        End Try

        Return blnSuccess

    End Function

    Private Sub InitFolder(ByVal strPath As String, ByVal strName As String)

        Try
            ' The location and name are joined with no separator between them. For example,
            ' Location "Data\" and Name "Img" give StartupPath\Data\Img. An entry that resolves
            ' outside the startup folder, such as one using "..", is skipped.
            If Not IsInsideFolder(System.Windows.Forms.Application.StartupPath, System.Windows.Forms.Application.StartupPath & "\" & strPath & strName) Then
                Exit Sub
            End If

            If Not System.IO.Directory.Exists(System.Windows.Forms.Application.StartupPath & "\" & strPath & strName) Then
                System.IO.Directory.CreateDirectory(System.Windows.Forms.Application.StartupPath & "\" & strPath & strName)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub InitFile(ByVal strPath, ByVal strName, ByVal strType, ByVal strSize, ByVal strVersion, ByVal strDate)

        Dim FILE_INFO As FileInfo
        Dim strCompareVersion As String = ""
        Dim dateCompareModifyDate As Date = Now

        Try
            ' The destination and the staged copy under Update must both stay inside their
            ' folders. sbFileMove repeats these checks before it moves the file.
            If Not IsInsideFolder(System.Windows.Forms.Application.StartupPath, System.Windows.Forms.Application.StartupPath & "\" & strPath & "\" & strName) _
                OrElse Not IsInsideFolder(System.Windows.Forms.Application.StartupPath & "\Update", System.Windows.Forms.Application.StartupPath & "\Update\" & strName) Then
                Exit Sub
            End If

            FILE_INFO = New FileInfo(System.Windows.Forms.Application.StartupPath & "\" & strPath & "\" & strName)

            ' A file that is missing locally is always listed.
            If Not FILE_INFO.Exists Then
                Call WriteList(strPath, strVersion, strName, strSize)
            Else
                If (FILE_INFO.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                    ' Clearing read-only here lets sbFileMove later delete and replace the file.
                    FILE_INFO.Attributes = FileAttributes.Normal
                End If

                ' FileVersion is Nothing when the file has no version resource. The If(...,"0.0")
                ' below then makes any remote version count as newer.
                strCompareVersion = FileVersionInfo.GetVersionInfo(FILE_INFO.FullName).FileVersion
                dateCompareModifyDate = FILE_INFO.LastWriteTime

                If (strType = "exe" Or strType = "dll") AndAlso New Version(strVersion) > New Version(If(strCompareVersion, "0.0")) Then
                    Call WriteList(strPath, strVersion, strName, strSize)
                ElseIf strDate > dateCompareModifyDate And strType <> "exe" And strType <> "dll" Then
                    Call WriteList(strPath, strVersion, strName, strSize)
                End If
            End If
        Catch ex As Exception
            ErrorReports(Me.Text, ex)
        End Try
    End Sub

    ''' <summary>
    ''' GetFullPath resolves ".." segments before the comparison. The target counts as inside when
    ''' it equals the root or starts with the root plus a separator. So "C:\App\..\Other\x.exe"
    ''' becomes "C:\Other\x.exe" and fails, and "C:\AppOld" does not match the root "C:\App".
    ''' </summary>
    Private Function IsInsideFolder(ByVal strBase As String, ByVal strTarget As String) As Boolean
        Dim strRoot As String = Path.GetFullPath(strBase).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        Dim strFull As String = Path.GetFullPath(strTarget).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        Return String.Equals(strFull, strRoot, StringComparison.OrdinalIgnoreCase) _
            OrElse strFull.StartsWith(strRoot & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)
    End Function

    '업데이드 대상 리스트업
    Private Sub WriteList(ByVal strPath, ByVal strVersion, ByVal strName, ByVal strSize)

        Try
            ' The column order is name, version, path, size. SmartUpdateUpdate reads subitems 0, 2
            ' and 3 by index, so this order must be kept. Image 0 marks a waiting file, 1 a
            ' downloading file and 2 a finished one.
            Dim lvItem As ListViewItem = Me.lvUpdateFiles.Items.Add(strName, 0)        '기본 뼈대
            lvItem.SubItems.Add(strVersion)
            lvItem.SubItems.Add(strPath)
            ' SmartUpdateUpdate strips "KB" from this text and converts the rest back to an
            ' Integer to set pgbFile.Maximum.
            lvItem.SubItems.Add(FormatComma(strSize) & "KB")       '파일 크기
            lvItem = Nothing

            ' The overall bar's maximum adds up the sizes of every listed file. A size that is not
            ' numeric throws here after the row has already been added.
            pgbAll.Maximum += strSize
        Catch ex As Exception
            ErrorReports(Me.Text, ex)
        End Try
    End Sub
#End Region

#Region "기존 업데이트 삭제 후 실행"
    '업데이트 시작
    Private Sub sbUpdateStart()

        ' The buttons and the countdown timer are disabled before the worker starts, so neither a
        ' click nor a late tick can start a second run or exit mid-update.
        Me.lblAutoStartMent.Visible = False

        Me.btnUpdaterStart.Enabled = False
        Me.btnExit.Enabled = False

        Me.Timer.Enabled = False

        SmartUpdate()
    End Sub
#End Region

#Region "SmartUpdate"
    ''' <summary>
    ''' The lambdas below are wrapped in this delegate so Me.Invoke can run them on the UI thread.
    ''' </summary>
    Public Delegate Sub sbUpdateInfo()

    Private Sub SmartUpdate()
        gt = New Threading.Thread(AddressOf SmartUpdateStart)
        gt.Name = "SmartUpdateStart"
        ' As a background thread, it will not keep the process alive on its own.
        gt.IsBackground = True
        gt.Start()
    End Sub

    Private Sub SmartUpdateStart()
        '다운로드는 이 백그라운드 스레드에서, 화면 변경은 Me.Invoke 로 UI 스레드에서 한다
        SmartUpdateUpdate()
    End Sub

    Private Sub SmartUpdateUpdate()

        Dim strPath As String = ""
        Dim strName As String = ""
        Dim intCount As Integer = 0
        Dim intSize As Integer = 0

        Try
            ' Invoke waits until the UI thread has run the lambda, so these steps finish before
            ' the next line on the worker runs.
            Me.Invoke(New sbUpdateInfo(Sub()
                                           Me.lblMent.Text = "업데이트 준비중입니다."
                                           Me.Timer_Display.Start()
                                       End Sub))

            For Each lvItem As ListViewItem In Me.lvUpdateFiles.Items
                ' strName, strPath and intSize are set inside this lambda. Because Invoke blocks,
                ' they already hold this item's values when fnDownLoad and sbFileMove run.
                Me.Invoke(New sbUpdateInfo(Sub()
                                               intCount += 1
                                               lvItem.ImageIndex = 1
                                               lvItem.Font = New Font("굴림", 9, FontStyle.Bold)

                                               strName = lvItem.SubItems.Item(0).Text
                                               strPath = lvItem.SubItems.Item(2).Text
                                               intSize = CInt(lvItem.SubItems.Item(3).Text.Replace("KB", ""))

                                               ' For the second of three items, this shows "(2/3)".
                                               Me.lblMent.Text = strName & "을(를) 다운로드 중입니다. (" & intCount & "/" & Me.lvUpdateFiles.Items.Count & ")"
                                               Me.lblFileSize.Text = "0"

                                               Me.pgbFile.Value = 0
                                               Me.pgbFile.Maximum = intSize
                                           End Sub))

                ' Each file is downloaded and then moved before the loop goes on to the next item.
                wd.fnDownLoad(Me.DownloadPath, strName)
                sbFileMove(strPath, strName)
                Me.Invoke(New sbUpdateInfo(Sub()
                                               lvItem.ImageIndex = 2
                                               lvItem.Font = New Font("굴림", 9)
                                           End Sub))

                System.Threading.Thread.Sleep(500)
            Next

            Me.Invoke(New sbUpdateInfo(Sub()
                                           Me.Timer_Display.Stop()

                                           pgbFile.Refresh()
                                           pgbAll.Refresh()

                                           lblMent.Text = "업데이트가 완료되었습니다."
                                       End Sub))
            ' EndUpdateProcess runs on the worker thread and ends the whole application.
            EndUpdateProcess()
        Catch ex As Exception
            ErrorReports(Me.Text, ex)
        End Try
    End Sub
#End Region

#Region "파일 이동"
    Private Sub sbFileMove(ByVal strPath As String, ByVal strName As String)

        ' Downloads are staged in the Update folder under StartupPath and moved from there into
        ' the entry's location.
        Dim strFromPath As String = System.Windows.Forms.Application.StartupPath & "\Update\"
        Dim strToPath As String = System.Windows.Forms.Application.StartupPath & "\" & strPath & "\"
        Dim strProcessName As String = ""

        Try
            Me.Invoke(New sbUpdateInfo(Sub() Me.lblMent.Text = "업데이트 파일 적용 중입니다."))

            If Not IsInsideFolder(System.Windows.Forms.Application.StartupPath, strToPath & strName) _
                OrElse Not IsInsideFolder(System.Windows.Forms.Application.StartupPath & "\Update", strFromPath & strName) Then
                Exit Sub
            End If

            ' Everything before the first dot is used as the process name. "Viewer.exe" gives
            ' "Viewer", and "a.b.dll" gives "a".
            strProcessName = strName.Split(".")(0)

            ' A running process with that name is killed so its file can be replaced. The
            ' updater's own process name is excluded, so it never kills itself.
            If Diagnostics.Process.GetProcessesByName(strProcessName).Length > 0 And strProcessName.ToUpper <> "NGRAMUPDATER" Then
                Dim Cnt As Integer = 0
                Dim ps() As Diagnostics.Process = Diagnostics.Process.GetProcessesByName(strProcessName)
                If ps.Length > 0 Then
                    ' Only the first matching process is killed. The code waits up to 5 seconds
                    ' for it to exit, then polls up to five more times at 500 ms.
                    ps(0).Kill()
                    ps(0).WaitForExit(5000)
                    Do While ps(0).HasExited = False And Cnt < 5
                        Threading.Thread.Sleep(500)
                        Cnt += 1
                    Loop
                End If
            End If

            ' The updater's own executable is never moved over itself while it runs. Its
            ' downloaded copy stays in the Update folder.
            If strName.ToUpper <> "NGRAMUPDATER.EXE" AndAlso File.Exists(strFromPath & strName) Then
                If System.IO.File.Exists(strToPath & strName) = True Then
                    ' File.Move throws when the destination exists, so the old file is deleted
                    ' first.
                    System.IO.File.Delete(strToPath & strName)
                End If
                System.IO.File.Move(strFromPath & strName, strToPath & strName)
            End If
        Catch ex As Exception
            ErrorReports(Me.Text, ex)
        End Try
    End Sub
#End Region

#Region "업데이트 종료"
    Private Sub EndUpdateProcess()
        Try
            If LAST_PROCESS.Length > 0 Then
                ' The launched program gets "-A" as its argument.
                Diagnostics.Process.Start(System.Windows.Forms.Application.StartupPath & "\" & LAST_PROCESS, "-A")
            End If
        Catch ex As Exception
            ' End below terminates the app whether or not this launch succeeded.
            MsgBox(PROJECT_NAME & "(" & LAST_PROCESS & ") 실행을 할 수 없습니다." & vbCrLf & "확인 후 다시 시작하여 주세요.", MsgBoxStyle.Exclamation)
        End Try
        End
    End Sub
#End Region

#Region "버튼클릭 및 타이머"
    Private Sub btnUpdaterStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdaterStart.Click
        sbUpdateStart()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        EndUpdateProcess()
    End Sub

    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        '10초 후 업데이트 자동 시작

        Try
            ' Starting from 10, ticks one to nine show 9 down to 1, and the tenth tick starts the
            ' update. sbUpdateStart then disables the timer.
            intAutoStartCount = intAutoStartCount - 1
            If intAutoStartCount = 0 Then
                sbUpdateStart()
            Else
                lblAutoStartMent.Text = "*" & intAutoStartCount & "초 후 자동으로 업데이트가 시작됩니다."
            End If
        Catch ex As Exception
            ErrorReports(Me.Text, ex)
        End Try
    End Sub

    Private Sub Timer_Display_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Display.Tick

        Try
            ' The counters are read on the UI thread while the worker is still downloading, so
            ' each tick shows the latest values wd holds.
            Dim intFileSize As Integer = wd.fnGetFileSize()
            Dim intAllFileSize As Integer = wd.fnGetAllFileSize()

            lblFileSize.Text = FormatComma(intFileSize)
            Me.lblAllSize.Text = Common.FormatComma(intAllFileSize)

            ' ProgressBar.Value throws when set above Maximum, so counters that go past the
            ' expected size are clamped to it.
            If intFileSize <= pgbFile.Maximum Then
                pgbFile.Value = intFileSize
            Else
                pgbFile.Value = pgbFile.Maximum
            End If

            If intAllFileSize <= pgbAll.Maximum Then
                pgbAll.Value = intAllFileSize
            Else
                pgbAll.Value = pgbAll.Maximum
            End If
        Catch ex As Exception
            ErrorReports(Me.Text, ex)
        End Try
    End Sub
#End Region

End Class
