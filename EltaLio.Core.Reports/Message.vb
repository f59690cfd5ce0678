' Sends one email through System.Web.Mail and reports whether it was sent. If no recipient is
' given, the user is asked for one. The sender is the current user's Email from the Users table,
' or the company reply address if that lookup fails. The reply address also gets a blind copy.
' When ShowDialog is set, an EmailPreview window can edit the message or cancel it before it is
' handed to SmtpMail.
Imports System.Web.Mail

Public Class Message

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Returns True only after SmtpMail.Send succeeds. It returns False when the preview is
    ''' cancelled, when the recipient stays empty or when email is not configured (the latter two by
    ''' reaching End Function), and send errors reach the caller.
    ''' </summary>
    Public Function SendMail(ByVal strTo As String, _
                             ByVal strSubject As String, _
                             ByVal strBody As String, _
                             Optional ByVal ShowDialog As Boolean = False) As Boolean

        Dim LanguageService As New Languages.LanguageService
        LanguageService.SetLocaleNow()

        Dim ROInfo As ROReportInformation = ROReportInformation.GetROCompanyInformation
        Dim blnCancel As Boolean = False

        'Check to see if the e-mail server is correctly configured.. 
        If ROInfo.IsEmailConfigured() Then
            ' Next, let's check that the email address is assigned..

            Dim Mail As New System.Web.Mail.MailMessage

            If strTo = "" Then
                ' The recipient is asked for interactively; a blank or cancelled InputBox returns
                ' "", and the method then ends without sending.
                strTo = InputBox(LanguageService.GetString("Message_Body"), LanguageService.GetString("Message_Title"), "", -1, -1)
            End If
            If Not (strTo = "") Then
                Mail.To = strTo
                Mail.Subject = strSubject
                Mail.Body = strBody
                ' The company reply address is the default sender; the lookup below replaces it
                ' only with a non-empty user address.
                Mail.From = ROInfo.ReplyAddress
                Dim cnn As DataAccess.Connection = Nothing
                Dim rdr As CSLA.Data.SafeDataReader = Nothing
                Try
                    cnn = New DataAccess.Connection(False)
                    ' Single quotes in the user ID are doubled so the value stays inside the
                    ' quoted SQL literal, e.g. O'Neil becomes O''Neil.
                    rdr = cnn.GetReader("SELECT TOP 1 Email FROM Users WHERE UserID = '" _
                                                                        & Replace(CStr(DataAccess.Connection.UserID), "'", "''") & "'")
                    Dim strEmail As String
                    ' With TOP 1 this loop runs at most once, leaving strEmail as the single Email
                    ' read.
                    While rdr.Read
                        strEmail = rdr.GetString("Email")
                    End While
                    If strEmail.Length > 0 Then
                        Mail.From = strEmail
                    End If
                Catch ex As Exception
                    ' Any failure while reading the user's address falls back to the company reply
                    ' address.
                    Mail.From = ROInfo.ReplyAddress
                Finally
                    ' Only the reader is closed here, and only when GetReader returned one.
                    If rdr IsNot Nothing Then cnn.CloseReader(rdr)
                End Try
                ' Every message sent by this method blind-copies the company reply address.
                Mail.Bcc = ROInfo.ReplyAddress

                ' These CDO configuration fields set the SMTP server and port 587, sendusing 2 to
                ' send over the network, and smtpauthenticate 1 for basic authentication with the
                ' account and password added next.
                Mail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpserver", "smtp.1and1.com")
                Mail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpserverport", CInt(587))
                Mail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendusing", CInt(2))

                Mail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpauthenticate", 1)

                Mail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendusername", "requests@mailer.example")
                Mail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendpassword", "SMTP_PASSWORD_PLACEHOLDER")

                If ShowDialog Then
                    Dim EmailWindow As New EmailPreview
                    ' The preview receives the prepared message; on OK its text boxes overwrite
                    ' it, including a Cc the method itself never sets.
                    Dim Result As DialogResult = EmailWindow.ShowDialog(Mail)
                    If Result = Windows.Forms.DialogResult.OK Then
                        Mail.To = EmailWindow.txtTo.Text
                        Mail.From = EmailWindow.txtFrom.Text
                        Mail.Cc = EmailWindow.txtCc.Text
                        Mail.Subject = EmailWindow.txtSubject.Text
                        Mail.Body = EmailWindow.txtBody.Text
                    Else
                        ' Any result other than OK cancels, so nothing is sent and False is
                        ' returned.
                        blnCancel = True
                    End If
                End If
                If Not blnCancel Then
                    ' SmtpServer is a shared property of SmtpMail, so this setting also applies to
                    ' later sends elsewhere in the process.
                    SmtpMail.SmtpServer = "smtp.1and1.com"
                    Try
                        SmtpMail.Send(Mail)
                    Catch ex As Exception
                        ' Send failures go to the caller instead of becoming a False result.
                        Throw (ex)
                    End Try
                    Return True
                End If
                Return False

            End If
        Else
            ' E-Mail Not Configured.
            MsgBox("You have not yet configured your email settings. Please go to File...Setup...Company " & _
                   "Information to setup your email settings before using the email facility.", MsgBoxStyle.Exclamation, _
                   "Email Not Configured")
        End If
    End Function
End Class
