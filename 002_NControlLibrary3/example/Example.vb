''' <summary>
''' NControlLibrary3 예제: NControlExample.exe SERVER PORT SOUNDFILE
''' 버튼을 누르면 SERVER:PORT 로 메일을 보내고 SOUNDFILE 을 재생하며, 결과를 출력한다.
''' </summary>
Module Example
    Private strServer As String
    Private intPort As Integer
    Private strSound As String

    ''' <summary>
    ''' The three arguments are required in this order; a missing or non-numeric port throws before
    ''' the form is made.
    ''' </summary>
    Sub Main(ByVal args() As String)
        strServer = args(0)
        intPort = CInt(args(1))
        strSound = args(2)
        AddHandler DF_SOUND.PlayerStop, Sub() Console.WriteLine("DF_SOUND.PlayerStop")

        Dim form As New Form With {.Text = "NControlLibrary3"}
        Dim btn As New NControlMiniButton With {.ButtonType2 = NControlMiniButton.ButonTypeText.TypeOK, .Location = New Point(20, 20)}
        AddHandler btn.Click, AddressOf btnOK_Click
        form.Controls.Add(btn)
        Application.Run(form)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' No user, password, BCC or attachment. The last argument is True, the value the tests
        ' pass so that failures return False without opening message boxes.
        Console.WriteLine("DF_EMAIL.fnSendMail: " & DF_EMAIL.fnSendMail(strServer, intPort, "", "", "to@example.com", "", "from@example.com", "NControlLibrary3", "<b>예제</b> 메일", "", True))
        DF_SOUND.fnPlayEffect(strSound)
        Console.WriteLine("DF_SOUND.fnPlayEffect: " & strSound)
    End Sub
End Module
