''' <summary>
''' 업데이터 공통 설정과 시작점: NgramUpdater.exe CODE [PROGRAM] [-R]
''' </summary>
Public Module Common
    Public RESTORE_MODE As Boolean = False              '-R: 실행 파일을 지우고 다시 받는다
    Public PROJECT_CODE As String = String.Empty        '업데이트 스케줄의 CodeName
    Public PROJECT_NAME As String = String.Empty
    Public PROJECT_XML_ADDRESS As String = String.Empty
    Public LAST_PROCESS As String = String.Empty        '업데이트 후 -A 로 실행할 프로그램

    Public Sub Main(ByVal args() As String)
        For Each strArg As String In args
            If strArg.ToUpper = "-R" Then
                RESTORE_MODE = True
            ElseIf PROJECT_CODE.Length = 0 Then
                PROJECT_CODE = strArg
            ElseIf LAST_PROCESS.Length = 0 Then
                LAST_PROCESS = strArg
            End If
        Next

        Application.Run(New frmAutoUpdater)
    End Sub

    '오류를 프로그램 폴더의 로그 파일에 남긴다 (메시지 창 없음)
    Public Sub ErrorReports(ByVal strTitle As String, ByVal ex As Exception)
        Try
            IO.File.AppendAllText(IO.Path.Combine(Application.StartupPath, "ErrorReports.log"), _
                Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & strTitle & vbTab & ex.Message & vbCrLf)
        Catch
        End Try
    End Sub

    '천 단위 구분 기호: 1234 -> "1,234"
    Public Function FormatComma(ByVal value As Object) As String
        Return Format(CDbl(value), "#,##0")
    End Function
End Module
