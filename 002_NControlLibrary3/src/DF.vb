''' <summary>
''' DF_EMAIL 이 쓰는 공통 함수: 주소 검사, 메시지 창, 오류 기록, 암호 복호화.
''' </summary>
Public Class DF

    Public Enum MessageType
        MsgEtcExclamation
    End Enum

    '하나의 올바른 Email 주소인지 검사
    Public Shared Function fnValidEmail(ByVal strEmail As String) As Boolean
        Return Text.RegularExpressions.Regex.IsMatch(strEmail, "^[A-Za-z0-9._%+-]+@[A-Za-z0-9-]+(\.[A-Za-z0-9-]+)*\.[A-Za-z]{2,}$")
    End Function

    Public Shared Function fnMessageBox(ByVal msgType As MessageType, ByVal strMessage As String, ByVal strTitle As String) As DialogResult
        Return MessageBox.Show(strMessage, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Function

    '오류를 응용 프로그램 폴더의 로그 파일에 남긴다
    Public Shared Sub fnErrorReportNcontrol(ByVal strWhere As String, ByVal ex As Exception, ByVal strContext As String)
        Try
            IO.File.AppendAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NControlErrorReport.log"), _
                Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & strWhere & vbTab & ex.Message & vbTab & strContext & vbCrLf)
        Catch
        End Try
    End Sub

    ' Stand-in: this decodes nothing and returns strText as given. The real decoder is not part of
    ' these files, and the built-in account's password stays hidden.
    Public Shared Function fnReturnDecrypt(ByVal strText As String, ByVal strKey As String) As String
        Return strText
    End Function

End Class
