' EmailPreview: the product's missing e-mail preview window, written from its caller (Message.SendMail).
Public Class EmailPreview

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Shows the message's To, From, Cc, Subject and Body for editing. The caller reads the edited
    ''' fields back from the text boxes when the result is OK.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal Mail As System.Web.Mail.MailMessage) As DialogResult
        txtTo.Text = Mail.To
        txtFrom.Text = Mail.From
        txtCc.Text = Mail.Cc
        txtSubject.Text = Mail.Subject
        txtBody.Text = Mail.Body
        Return MyBase.ShowDialog()
    End Function

End Class
