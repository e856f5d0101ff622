''' <summary>
''' 업데이트 파일을 프로그램 폴더의 Update 폴더로 내려받는다 (업데이트 스레드에서).
''' 받은 크기는 화면의 Timer_Display 가 fnGetFileSize, fnGetAllFileSize 로 읽는다.
''' </summary>
Public Class WebDownloader
    Private lngFileBytes As Long = 0      '현재 파일의 받은 크기
    Private lngAllBytes As Long = 0       '전체 받은 크기

    Public Sub fnDownLoad(ByVal strDownloadPath As String, ByVal strFileName As String)
        Dim strFolder As String = IO.Path.Combine(Application.StartupPath, "Update")
        lngFileBytes = 0

        Try
            IO.Directory.CreateDirectory(strFolder)
            Using response As Net.WebResponse = Net.WebRequest.Create(strDownloadPath & strFileName).GetResponse(), _
                  input As IO.Stream = response.GetResponseStream(), _
                  output As New IO.FileStream(IO.Path.Combine(strFolder, strFileName), IO.FileMode.Create)
                Dim buffer(8191) As Byte
                Dim intRead As Integer = input.Read(buffer, 0, buffer.Length)
                Do While intRead > 0
                    output.Write(buffer, 0, intRead)
                    lngFileBytes += intRead
                    lngAllBytes += intRead
                    intRead = input.Read(buffer, 0, buffer.Length)
                Loop
            End Using
        Catch ex As Exception
            ErrorReports("WebDownloader", ex)
        End Try
    End Sub

    'KB 단위
    Public Function fnGetFileSize() As Integer
        Return CInt(lngFileBytes \ 1024)
    End Function

    Public Function fnGetAllFileSize() As Integer
        Return CInt(lngAllBytes \ 1024)
    End Function
End Class
