''' <summary>
''' Tests DF_EMAIL's send functions against an SmtpSink on the loopback address. Each test gets its
''' own sink and an empty temp attachment, and Dispose releases both. Send fixes the server,
''' credentials, sender, Korean subject and HTML body, so a test varies only the recipients, the
''' attachment, the isBatch flag and sometimes the port. With isBatch False, failures open message
''' boxes, which CloseMessageBoxes closes and records by title. Other runs expect False with no box
''' and nothing sent.
''' </summary>
Public Class EmailTests
    Implements IDisposable

    Private ReadOnly server As New SmtpSink
    Private ReadOnly attachment As String = IO.Path.GetTempFileName()

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Dispose()
        IO.File.Delete(attachment)
    End Sub

    Private Function Send(ByVal strTo As String, ByVal strAdd As String, ByVal strAttach As String, ByVal isBatch As Boolean, Optional ByVal intPort As Integer = 0) As Boolean
        Return DF_EMAIL.fnSendMail("127.0.0.1", If(intPort = 0, server.Port, intPort), "user", "secret", strTo, strAdd, "from@example.com", "제목", "<b>본문</b>", strAttach, isBatch)
    End Function

    <Fact>
    Public Sub SendsHtmlUtf8MailWithBccAndAttachment()
        IO.File.WriteAllText(attachment, "attached text")

        Assert.True(Send("to@example.com", "bcc1@example.com;bcc2@example.com", attachment, True))

        Dim mail = Assert.Single(server.Mails)
        ' The main recipient and each BCC address, split on ";", become envelope recipients, but
        ' no BCC address may appear in the headers or body.
        Assert.Equal({"to@example.com", "bcc1@example.com", "bcc2@example.com"}, mail.Recipients)
        Assert.DoesNotContain("bcc1", mail.Data)
        Assert.Contains("Subject: =?utf-8?Q?=EC=A0=9C=EB=AA=A9?=", mail.Data)
        Assert.Matches("(?i)Content-Type: text/html; charset=utf-8", mail.Data)
        Assert.Contains("filename=" & IO.Path.GetFileName(attachment), mail.Data)
        Assert.Contains(Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("attached text")), mail.Data)
        IO.File.WriteAllText(attachment, "")        ' the attachment is closed
    End Sub

    <Fact>
    Public Sub BadOrEmptyAddressReturnsFalseWithoutSending()
        Assert.False(Send("not an address", "", "", True))
        Assert.False(Send("", "", "", True))
        ' A trailing ";" leaves an empty entry, and that fails the address check like any bad
        ' address.
        Assert.False(Send("to@example.com", "bcc1@example.com;", "", True))
        ' to@localhost fails fnValidEmail because the domain needs a dot and a final part of at
        ' least two letters.
        Dim titles As List(Of String) = CloseMessageBoxes(Sub() Assert.False(Send("to@localhost", "", "", False)))

        Assert.Equal({"Email주소"}, titles)
        Assert.Empty(server.Mails)
    End Sub

    <Fact>
    Public Sub MissingAttachmentIsSkippedAndTheMailStillGoes()
        Dim titles As List(Of String) = CloseMessageBoxes(Sub() Assert.True(Send("to@example.com", "", attachment & ".missing", False)))

        Assert.Equal({"첨부파일"}, titles)
        Assert.Single(server.Mails)
    End Sub

    <Fact>
    Public Sub SmtpFailureReturnsFalseAndIsRecorded()
        ' Only log text written after this point is checked, so entries from earlier runs don't
        ' count.
        Dim intLength As Integer = ErrorLog().Length

        ' FreePort returns a port with nothing listening, so the connection fails.
        Assert.False(Send("to@example.com", "", attachment, True, FreePort()))
        IO.File.WriteAllText(attachment, "")

        Assert.Contains("DF_EMAIL:fnSendMail", ErrorLog().Substring(intLength))
    End Sub

    <Fact>
    Public Sub ShortOverloadsTakeTheNoNetworkPathOnABadAddress()
        Assert.False(DF_EMAIL.fnSendMail("bad", "from@example.com", "s", "b", ""))
        Assert.False(DF_EMAIL.fnSendMail("bad", "from@example.com", "s", "b", "", True))
        Assert.False(DF_EMAIL.fnSendMail("bad", "", "from@example.com", "s", "b", "", True))
    End Sub

    <Fact>
    Public Sub GmailVariantChecksAddresses()
        Dim titles As List(Of String) = CloseMessageBoxes(Sub() Assert.False(DF_EMAIL.fnSendMailByGmail("to@localhost", "", "from@example.com", "s", "b", "")))
        Assert.Equal({"Email주소"}, titles)
    End Sub
End Class
