''' <summary>
''' Sends one HTML email with a UTF-8 subject and body over SMTP, with optional Bcc recipients and
''' one optional file attachment, and returns True once the server accepts it or False after
''' reporting the problem. The shorter fnSendMail overloads fill in an empty Bcc list, isBatch =
''' False and a fixed relay on port 25 with an account and a password decrypted through
''' DF.fnReturnDecrypt, and they all end in the eleven-argument overload that does the work. isBatch
''' = True suppresses the message boxes, so batch runs never wait on a dialog. fnSendMailByGmail
''' repeats the same steps with its own fixed host, port 587 with SSL and fixed credentials, and it
''' always shows its notices. Each path releases the message, its attachment files and the client in
''' Finally, whatever the outcome.
''' </summary>
Public Class DF_EMAIL

    '--------------------------------------------------------------------""
    '>   FUNCTION NAME  : fnSendMail(시스템관리자)
    '>   PARAMETER LIST :  strTo as String -- Resevers' Mail Address
    '                     strFrom as String -- Sender's Mail Address
    '                     strSubject as String -- Mail Title
    '                     strBody as String -- Mail Body (Contents)
    '                     strAttach as String -- Attachment File Path
    '>   DESCRIPTION    : Mail Send
    '--------------------------------------------------------------------""
    Public Shared Function fnSendMail(ByVal strTo As String, ByVal strFrom As String, ByVal strSubject As String, ByVal strBody As String, ByVal strAttach As String) As Boolean
        ' Passes an empty Bcc list and isBatch = False, so address and attachment problems pop up
        ' a message box.
        Return fnSendMail(strTo, "", strFrom, strSubject, strBody, strAttach, False)
    End Function

    Public Shared Function fnSendMail(ByVal strTo As String, ByVal strFrom As String, ByVal strSubject As String, ByVal strBody As String, ByVal strAttach As String, ByVal isBatch As Boolean) As Boolean
        ' Same as the short form, with the caller choosing whether notices are shown.
        Return fnSendMail(strTo, "", strFrom, strSubject, strBody, strAttach, isBatch)
    End Function

    Public Shared Function fnSendMail(ByVal strTo As String, ByVal strAddAddress As String, ByVal strFrom As String, ByVal strSubject As String, ByVal strBody As String, ByVal strAttach As String, ByVal isBatch As Boolean) As Boolean
        ' The caller supplies only the message parts. The server, the port, the sending account
        ' and the decrypted password are fixed here.
        Return fnSendMail("mw-001.cafe24.com", 25, "noreply@mail.example", DF.fnReturnDecrypt("ENCRYPTED_PASSWORD_PLACEHOLDER", "PowerUp"), strTo, strAddAddress, strFrom, strSubject, strBody, strAttach, isBatch)
    End Function

    Public Shared Function fnSendMail(ByVal strPopServerURL As String, ByVal intPort As Integer, ByVal strUserID As String, ByVal strUserPWD As String, ByVal strTo As String, ByVal strAddAddress As String, ByVal strFrom As String, ByVal strSubject As String, ByVal strBody As String, ByVal strAttach As String, ByVal isBatch As Boolean) As Boolean
        Dim m As System.Net.Mail.MailMessage = Nothing
        Dim sc As System.Net.Mail.SmtpClient = Nothing

        Try
            ' The constructor parses strFrom and strTo: a malformed address throws
            ' FormatException and an empty one ArgumentException, which are reported below.
            m = _
                New System.Net.Mail.MailMessage(strFrom, strTo, strSubject, strBody)
            ' Create a new SmtpMail object for use in relaying the message
            sc = New System.Net.Mail.SmtpClient(strPopServerURL, intPort)
            ' Network delivery sends straight to the given host instead of writing to a pickup
            ' directory.
            sc.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network

            sc.Credentials = New System.Net.NetworkCredential(strUserID, strUserPWD)

            m.BodyEncoding = System.Text.Encoding.UTF8
            ' The body is sent as HTML, so plain-text line breaks will not show as breaks unless
            ' the caller adds markup.
            m.IsBodyHtml = True
            m.SubjectEncoding = System.Text.Encoding.UTF8


            ' strAddAddress is a semicolon-separated list, and every part goes to Bcc. An empty
            ' entry, such as one from a trailing semicolon, makes Add throw ArgumentException,
            ' which is reported below.
            If strAddAddress.Length > 0 Then
                Dim strAddAddress_Array() As String = strAddAddress.Split(";")
                For Each strEmail As String In strAddAddress_Array
                    m.Bcc.Add(strEmail)
                Next
            End If


            ' The check runs only after the message is built. fnValidEmail checks only strTo,
            ' because From was already parsed by the constructor and Bcc entries by Add. Plain And
            ' evaluates all three conditions even when one is already False.
            If strFrom.Length > 0 And strTo.Length > 0 And DF.fnValidEmail(strTo) Then
                '첨부파일
                If strAttach.Length > 0 Then
                    Try
                        ' A missing file only shows a notice when not in batch mode, and the mail
                        ' is still sent without it. A file that exists but cannot be opened
                        ' returns False and nothing is sent.
                        If IO.File.Exists(strAttach) Then
                            Dim source As New System.Net.Mail.Attachment(strAttach)
                            m.Attachments.Add(source)
                        Else
                            If isBatch = False Then DF.fnMessageBox(DF.MessageType.MsgEtcExclamation, "첨부파일을 확인하세요", "첨부파일")
                        End If
                    Catch ex As Exception
                        If isBatch = False Then DF.fnMessageBox(DF.MessageType.MsgEtcExclamation, "첨부파일을 확인하세요", "첨부파일")
                        Return False
                    End Try
                End If
                ' Send blocks until the server answers. A rejected send raises SmtpException or a
                ' subclass and is reported below. Exceptions of any other type are not caught here
                ' and reach the caller.
                sc.Send(m)

            Else
                If isBatch = False Then DF.fnMessageBox(DF.MessageType.MsgEtcExclamation, "Email주소를 확인하세요.", "Email주소")
                Return False
            End If

            ' True means only that the server accepted the message, not that it was delivered.
            Return True
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is ArgumentException
            ' The report context is "server|to|from|attachment". The credentials are not included.
            DF.fnErrorReportNcontrol("DF_EMAIL:fnSendMail", _
                                    ex, _
                                    strPopServerURL & "|" & _
                                    strTo & "|" & strFrom & "|" & _
                                    strAttach)
            Return False
        Catch ex As System.Net.Mail.SmtpException
            DF.fnErrorReportNcontrol("DF_EMAIL:fnSendMail", _
                                    ex, _
                                    strPopServerURL & "|" & _
                                    strTo & "|" & strFrom & "|" & _
                                    strAttach)
            Return False
        Finally
            ' Disposing the attachments closes their files (Mono's MailMessage.Dispose leaves them open).
            If m IsNot Nothing Then m.Attachments.Dispose() : m.Dispose()
            ' Disposing the client closes its connection to the server.
            If sc IsNot Nothing Then sc.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Follows the same steps as the worker overload, except that it has no batch flag and its
    ''' single catch reports and swallows every exception type, including failed sends.
    ''' </summary>
    Public Shared Function fnSendMailByGmail(ByVal strTo As String, ByVal strAddAddress As String, ByVal strFrom As String, ByVal strSubject As String, ByVal strBody As String, ByVal strAttach As String) As Boolean
        Dim sendMail As System.Net.Mail.MailMessage = Nothing
        Dim smtpMail As System.Net.Mail.SmtpClient = Nothing

        Try
            sendMail =
                New System.Net.Mail.MailMessage(strFrom, strTo, strSubject, strBody)
            ' Create a new SmtpMail object for use in relaying the message
            smtpMail = New System.Net.Mail.SmtpClient

            smtpMail.Port = 587 'SmtpClient 의 EnableSsl 은 STARTTLS 라서 465(암시적 TLS)가 아닌 587
            smtpMail.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network
            smtpMail.Credentials = _
                New System.Net.NetworkCredential("web@sender.example", "PASSWORD_PLACEHOLDER")
            'smtp.gmail.com 으로 SMTP서버 사용
            smtpMail.Host = "smtp.googlemail.com"
            ' With this port the connection starts in plain text and upgrades through STARTTLS
            ' before the credentials are sent.
            smtpMail.EnableSsl = True

            sendMail.BodyEncoding = System.Text.Encoding.UTF8
            sendMail.IsBodyHtml = True
            sendMail.SubjectEncoding = System.Text.Encoding.UTF8


            If strAddAddress.Length > 0 Then
                Dim strAddAddress_Array() As String = strAddAddress.Split(";")
                For Each strEmail As String In strAddAddress_Array
                    sendMail.Bcc.Add(strEmail)
                Next
            End If

            'strFrom, strTo Check And Mail Send
            If strFrom.Length > 0 And strTo.Length > 0 And DF.fnValidEmail(strTo) Then
                '첨부파일
                If strAttach.Length > 0 Then
                    Try
                        If IO.File.Exists(strAttach) Then
                            Dim source As New System.Net.Mail.Attachment(strAttach)
                            sendMail.Attachments.Add(source)
                        Else
                            ' Unlike the worker overload, this notice always appears, and the mail
                            ' still goes out without the attachment.
                            DF.fnMessageBox(DF.MessageType.MsgEtcExclamation, "첨부파일을 확인하세요", "첨부파일")
                        End If
                    Catch e As Exception
                        DF.fnMessageBox(DF.MessageType.MsgEtcExclamation, "첨부파일을 확인하세요", "첨부파일")
                        Return False
                    End Try
                End If
                ' Any failure here, SMTP or otherwise, lands in the catch-all below and returns
                ' False.
                smtpMail.Send(sendMail)
            Else
                DF.fnMessageBox(DF.MessageType.MsgEtcExclamation, "Email주소를 확인하세요.", "Email주소")
                Return False
            End If

            Return True

        Catch ex As Exception
            ' Logged under the fnSendMail tag with a fixed host label, so entries from both send
            ' paths share one function name.
            DF.fnErrorReportNcontrol("DF_EMAIL:fnSendMail", _
                                    ex, _
                                    "smtp.gmail.com|" & _
                                    strTo & "|" & strFrom & "|" & _
                                    strAttach)
            Return False
        Finally
            ' The attachments are disposed first, which releases the attached file.
            If sendMail IsNot Nothing Then sendMail.Attachments.Dispose() : sendMail.Dispose()
            If smtpMail IsNot Nothing Then smtpMail.Dispose()
        End Try
    End Function

    '---------------------------------------------------------------------------""
    ' FUNCTION NAME : fnSendMailGetContentType
    ' PARAMETER LIST : (String) - 첨부파일
    ' DESCRIPTION : 첨부파일의 ContentType 반환
    '---------------------------------------------------------------------------""
    Private Shared Function fnSendMailGetContentType(ByVal strAttach As String) As String
        Try
            ' Takes the text after the last dot and upper-cases it, so "photo.Jpg" gives "JPG". A
            ' name with no dot yields the whole name. A Nothing path throws here, and the catch
            ' reports it.
            Dim strAttachType As String = strAttach.Split(".")(strAttach.Split(".").Length - 1).ToUpper

            Select Case strAttachType
                Case "JPG"
                    Return "image/jpeg"
                Case "GIF"
                    Return "image/gif"
            End Select
        Catch ex As Exception
            DF.fnErrorReportNcontrol("DF_EMAIL:fnSendMailGetContentType",
                                    ex, strAttach)
        End Try

        ' Any extension other than JPG or GIF, and every error path, falls through to this generic
        ' binary type.
        Return ("Application/octet-stream")
    End Function

End Class
