Imports System.Linq
Imports System.Text.RegularExpressions
Imports EltaLio.Core.Reports
Imports Dest = EltaLio.Core.Interface.IEltaLio.PrintDestinations

''' <summary>
''' SendMail and the PO e-mail through the local SMTP server that the mail host the code
''' names resolves to; each message it takes is one file in $ELTALIO_MAILDIR/new.
''' </summary>
Public Class MailTests

  <Fact>
  Public Sub SendMailComesFromTheUserWithABlindCopyToTheShop()
    ' Db.Host gives each test a new catalog made from the sample data, so the database changes
    ' this test makes stay within it.
    Dim h As IEltaLio = Db.Host()
    ' The GUID in the subject is the marker that Mails filters on. The mail folder is shared by
    ' every test and keeps earlier messages, so only this marker picks out this test's message.
    Dim subj As String = "Test " & Guid.NewGuid.ToString
    Ui.Run(Sub() h.SendMail("cust@mail.example", subj, "Your car is ready.", False))
    Dim m As String = Mails(subj).Single
    Assert.Equal("admin@shop.example", Header(m, "From"))
    Assert.Equal("cust@mail.example", Header(m, "To"))
    ' The shop's copy is checked through the X-RcptTo line of the stored message rather than
    ' through To or Cc, because it goes out as a blind copy.
    Assert.Contains("parts@shop.example", Header(m, "X-RcptTo"))
    Assert.Contains("Your car is ready.", m)
    ' Without a user address the company reply address sends it.
    Db.Scalar("UPDATE Users SET Email = '' WHERE UserID = 'admin'")
    ' The second send gets its own subject so that Mails finds it alone. Mails(subj) would match
    ' both messages, because the new subject contains the old one.
    Ui.Run(Sub() h.SendMail("cust@mail.example", subj & " again", "Body", False))
    Assert.Equal("parts@shop.example", Header(Mails(subj & " again").Single, "From"))
  End Sub

  <Fact>
  Public Sub SendMailWithoutARecipientAsksForOne()
    Dim h As IEltaLio = Db.Host()
    Dim subj As String = "Test " & Guid.NewGuid.ToString
    ' The handler is queued before Ui.Run, so the InputBox titled E-mail Recipient is answered
    ' when SendMail gets an empty address and asks for one.
    Ui.When(Function(f) f.Text = "E-mail Recipient", Sub(f) Answer(f, "asked@mail.example"))
    Ui.Run(Sub() h.SendMail("", subj, "Body", False))
    Assert.Equal("asked@mail.example", Header(Mails(subj).Single, "To"))
    ' An empty answer sends nothing.
    Ui.When(Function(f) f.Text = "E-mail Recipient", Sub(f) Answer(f, ""))
    ' The suffix makes a new marker. The search below then cannot match the message sent by the
    ' first half of the test.
    Ui.Run(Sub() h.SendMail("", subj & " empty", "Body", False))
    Assert.Empty(Mails(subj & " empty"))
  End Sub

  <Fact>
  Public Sub ThePreviewSendsWhatWasEditedAndCancelSendsNothing()
    Dim h As IEltaLio = Db.Host()
    Dim subj As String = "Test " & Guid.NewGuid.ToString
    ' The handler first checks the prefilled fields: the From field holds the user's address. It
    ' then changes To, Cc, subject and body before OK, so the checks below show that the edited
    ' values are what gets sent.
    Ui.When(Of EmailPreview)(Sub(f)
                               Assert.Equal({"cust@mail.example", "admin@shop.example", subj, "Body"}, {f.txtTo.Text, f.txtFrom.Text, f.txtSubject.Text, f.txtBody.Text})
                               f.txtTo.Text = "other@mail.example"
                               f.txtCc.Text = "copy@mail.example"
                               f.txtSubject.Text = subj & " edited"
                               f.txtBody.Text = "Edited body"
                               f.btnOK.PerformClick()
                             End Sub)
    Ui.Run(Sub() h.SendMail("cust@mail.example", subj, "Body", True))
    ' The edited subject is the marker here, because the preview replaced the one passed to
    ' SendMail.
    Dim m As String = Mails(subj & " edited").Single
    Assert.Equal("other@mail.example", Header(m, "To"))
    Assert.Equal("copy@mail.example", Header(m, "Cc"))
    Assert.Contains("Edited body", m)
    ' Cancel in the preview closes it without sending, which the empty search proves.
    Ui.When(Of EmailPreview)(Sub(f) f.btnCancel.PerformClick())
    Ui.Run(Sub() h.SendMail("cust@mail.example", subj & " cancelled", "Body", True))
    Assert.Empty(Mails(subj & " cancelled"))
  End Sub

  <Fact>
  Public Sub WithoutAReplyAddressMailIsNotConfigured()
    Dim h As IEltaLio = Db.Host()
    Dim subj As String = "Test " & Guid.NewGuid.ToString
    ' Emptying the company reply address makes SendMail show the Email Not Configured box. The box
    ' is answered with OK, and nothing reaches the mail folder.
    Db.Scalar("UPDATE CompanyInfo SET ReplyAddress = ''")
    Ui.Answer("Email Not Configured", DialogResult.OK)
    Ui.Run(Sub() h.SendMail("cust@mail.example", subj, "Body", False))
    Assert.Empty(Mails(subj))
  End Sub

  <Fact>
  Public Sub EmailingAPOSendsItToTheVendorAndEditPOKeepsTheConfirmation()
    Dim h As IEltaLio = Db.Host()
    Dim subj As String = "Test " & Guid.NewGuid.ToString
    ' The PO preview is prefilled with the vendor's address and a subject built from the shop
    ' name. The subject is replaced with the marker so the message can be found.
    Ui.When(Of EmailPreview)(Sub(f)
                               Assert.Equal("parts@valleytoyota.example", f.txtTo.Text)
                               Assert.Equal("Purchase Order Sample Body Shop", f.txtSubject.Text)
                               f.txtSubject.Text = subj
                               f.btnOK.PerformClick()
                             End Sub)
    ' 5 is the PO index that the queries below look up in PurchaseOrders.
    Ui.Run(Sub() h.PrintPurchaseOrderForm(2, 5, Dest.Email))
    Dim m As String = Mails(subj).Single
    Assert.Equal("parts@valleytoyota.example", Header(m, "To"))
    For Each s As String In {"Purchase Order1000", "Attn:  Dana Lee", "Deliver to the back door.", "4T1B11HK5KU000002", "Trunk emblem on back order."}
      Assert.Contains(s, m)
    Next
    ' The regex allows any run of spaces between the line number, description, part number,
    ' quantity and price. The check therefore does not depend on the column widths used in the
    ' body.
    Assert.Matches("1 +Rear Bumper Cover +52159-06968 +1 +310\.00", m)
    ' Through VBExtender the confirmation is not saved; EditPO shows it and its Okay saves it.
    Assert.Equal("VT-C-88", Db.Scalar("SELECT Confirmation FROM PurchaseOrders WHERE POIndex = 5"))
    ' The expected label is built from today's date in the current culture's short format.
    Dim confirmation As String = "PO Emailed " & Today.ToShortDateString
    ' The EditPO handler queues the preview handler before clicking Email PO. The preview that
    ' opens from inside EditPO is then answered too.
    Ui.When(Of EditPO)(Sub(f)
                         Ui.When(Of EmailPreview)(Sub(p)
                                                    p.txtSubject.Text = subj & " editpo"
                                                    p.btnOK.PerformClick()
                                                  End Sub)
                         f.btnEmailPO.PerformClick()
                         Assert.Equal(confirmation, f.lblEmailConfirmation.Text)
                         f.btnOkay.PerformClick()
                       End Sub)
    Ui.Run(Sub() h.ShowPurchaseOrder(2, 5))
    Assert.Single(Mails(subj & " editpo"))
    ' After EditPO's Okay the stored confirmation has changed. Before, it still held the sample
    ' value checked above.
    Assert.Equal(confirmation, Db.Scalar("SELECT Confirmation FROM PurchaseOrders WHERE POIndex = 5"))
  End Sub

  ''' <summary>Types the answer into the InputBox and presses its OK.</summary>
  Private Sub Answer(ByVal f As Form, ByVal text As String)
    ' The whole control tree is walked, so the text box and OK button are found even inside nested
    ' containers. Single fails the test if the box has more than one text box.
    Dim all As New List(Of Control)
    Dim walk As Action(Of Control) = Sub(c)
                                       all.Add(c)
                                       For Each child As Control In c.Controls : walk(child) : Next
                                     End Sub
    walk(f)
    all.OfType(Of TextBox).Single.Text = text
    all.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
  End Sub

  ''' <summary>The messages in the mail server's folder whose text holds marker.</summary>
  Private Function Mails(ByVal marker As String) As List(Of String)
    ' Each message the server accepted is one file in the new subfolder. Every file is read in
    ' full and only those containing marker are kept, so leftovers from other tests are ignored.
    Dim dir As String = IO.Path.Combine(Environment.GetEnvironmentVariable("ELTALIO_MAILDIR"), "new")
    Return IO.Directory.GetFiles(dir).Select(Function(f) IO.File.ReadAllText(f)).Where(Function(t) t.Contains(marker)).ToList
  End Function

  Private Function Header(ByVal mail As String, ByVal name As String) As String
    ' Multiline mode makes ^ match at each line start. Optional angle brackets and a trailing CR
    ' are left out of the group: "To: <x>" gives x. Only the first match counts, and a missing
    ' header gives an empty string.
    Return Regex.Match(mail, "(?m)^" & name & ": *<?(.*?)>?\r?$").Groups(1).Value
  End Function

End Class
