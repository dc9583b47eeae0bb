Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' The mail jobs: new trial account, forgot password, e-mail us, and Generate's billing statement
''' and memorandum mail. Each test reads back what the mail server stand-in stored
''' (stubs/mail-out, shared by all tests), finding its own messages by a unique address.
''' </summary>
Public Class MailTests
    ''' <summary>
    ''' Shared by every test in the class; its draws keep addresses, passwords and memo numbers
    ''' distinct, so tests that share one mail folder and one database pick out only their own
    ''' messages and rows.
    ''' </summary>
    Private Shared ReadOnly rnd As New Random()

    Private Shared Function Unique(prefix As String) As String
        Return prefix & rnd.Next(100000000, 999999999).ToString() & "@hoa.test"
    End Function

    <Fact>
    Public Sub New_trial_account_mails_number_and_password_and_makes_its_rows()
        Dim email = Unique("trial")
        Ui.Run(Sub()
                   Ui.Reset()
                   Splash()
                   ' Setting the default instance to Nothing disposes it, so the next access
                   ' builds a fresh dialog instead of reusing one left over from an earlier test.
                   My.Forms.EmailEntered = Nothing
                   SplashScreen1.TextBox_Enter_Email.Text = email
                   ' Registered before Button_Verify is clicked, because that click is what brings
                   ' the dialog up; the handler checks the echoed address, then confirms and
                   ' closes.
                   Ui.OnShown(Of EmailEntered)(Sub(d)
                                                   Assert.Equal(email, d.Label_Email_Entered.Text)
                                                   d.Button_Ok.PerformClick()
                                                   d.Close()
                                               End Sub)
                   SplashScreen1.Button_Verify.PerformClick()
                   Assert.Contains("We have sent your new AlbeLia® Password to " & email & ", kindly check it out, AlbeLia® will restart for you to log-in again.", Ui.Messages)
                   ' Restart is asked for; under the test host (no entry assembly) Mono's Restart refuses with NotSupportedException.
                   Assert.True(Ui.ExitRequested OrElse Ui.Messages.Any(Function(m) m.StartsWith("The method 'Restart' is not supported")))
                   SplashScreen1.Close()
               End Sub)
        ' Single fails on zero messages and also on two, so a duplicate send is caught as well as
        ' a missing one.
        Dim mail = MailsOf(email).Single()
        Dim row = Db.Table("select * from subscribertb where email_address=@p0", email).Rows.Cast(Of DataRow)().Single()
        Dim kb = CStr(row("KB_ID")), password = CStr(row("Password"))
        ' The mail body is checked against these exact stored values: the account number must be
        ' K, nine digits, B, and the password six digits.
        Assert.Matches("^K\d{9}B$", kb)
        Assert.Matches("^\d{6}$", password)
        Assert.Equal("Your AlbeLia® 6-month Full-featured Trial Account", mail.Subject)
        Assert.Contains("under Account No. " & kb & ". Your Password is " & password, mail.Body)
        Assert.Equal("TRIAL-UNVERIFIED", row("status"))
        Assert.Equal(183, CInt(row("total_days_credited")))
        Assert.Equal("100", row("package_unit_count"))
        Assert.Equal(1425D, CDec(row("amount")))
        ' The same password must also land in admintb under the new account number and address, so
        ' the two tables agree.
        Assert.Equal(password, Db.Scalar("select Password from admintb where KB_ID=@p0 and email_address=@p1", kb, email))
    End Sub

    <Fact>
    Public Sub An_address_that_fails_the_format_check_sends_nothing()
        ' Only the domain differs from the @hoa.test addresses the trial test gets through with,
        ' so the rejection comes from the domain alone.
        Dim email = Unique("bad").Replace("@hoa.test", "@hoa.example")
        Ui.Run(Sub()
                   Ui.Reset()
                   Splash()
                   Ui.OnShown(Of EmailEntered)(Sub(d) d.Button_Ok.PerformClick())
                   SplashScreen1.TextBox_Enter_Email.Text = email
                   SplashScreen1.Button_Verify.PerformClick()
                   ' Comparing the whole array requires the rejection to be the only message
                   ' shown.
                   Assert.Equal({"Invalid Email Address."}, Ui.Messages.ToArray())
                   Assert.True(SplashScreen1.TextBox_Captcha.Visible)
                   SplashScreen1.Close()
               End Sub)
        ' Nothing may reach either the mail folder or subscribertb for the rejected address.
        Assert.Empty(MailsOf(email))
        Assert.Equal(0L, CLng(Db.Scalar("select count(*) from subscribertb where email_address=@p0", email)))
    End Sub

    <Fact>
    Public Sub Forgot_password_mails_the_stored_password()
        Dim kb = Db.NewAccount("TRIAL-UNVERIFIED")
        Dim email = CStr(Db.Scalar("select email_address from subscribertb where KB_ID=@p0", kb))
        ' A fresh six-digit value (100000 to 999998) overwrites the account's password, so the
        ' mail can only match if the stored password is read and sent.
        Dim password = rnd.Next(100000, 999999).ToString()
        Db.Exec("update subscribertb set Password=@p0 where KB_ID=@p1", password, kb)
        Ui.Run(Sub()
                   Ui.Reset()
                   Splash()
                   SplashScreen1.TextBox_Enter_Email.Text = email
                   SplashScreen1.Button_Verify.PerformClick()
                   SplashScreen1.Button_Forgot.PerformClick()
                   Assert.Contains("We have sent your password to " & email, Ui.Messages)
                   ' After one send, the forgot button stays disabled.
                   Assert.False(SplashScreen1.Button_Forgot.Enabled)
                   SplashScreen1.Close()
               End Sub)
        Dim mail = MailsOf(email).Single()
        Assert.Equal("Your AlbeLia® Password", mail.Subject)
        ' The vbCrLf right after the password keeps a longer value that merely begins with the
        ' password from passing.
        Assert.StartsWith("Your AlbeLia® password is " & password & vbCrLf, mail.Body)
    End Sub

    <Fact>
    Public Sub Email_us_needs_its_own_captcha_then_mails_subject_and_message()
        Dim kb = Db.NewAccount("ACTIVE")
        Dim email = CStr(Db.Scalar("select email_address from subscribertb where KB_ID=@p0", kb))
        ' The mail account id is "gm" plus the lowercased account number, and the message is later
        ' found under that id at gmail.com as the envelope sender.
        Dim gmail = "gm" & kb.ToLower()
        ' These admintb columns are what the send needs; the next test leaves them unset and
        ' expects the "not configured" message instead.
        Db.Exec("update admintb set Gmail_ID=@p0, App_Password='app-pw' where KB_ID=@p1", gmail, kb)
        Ui.Run(Sub()
                   Ui.Reset()
                   Splash()
                   My.Forms.Emailus = Nothing
                   SplashScreen1.TextBox_Enter_Email.Text = email
                   SplashScreen1.Button_Verify.PerformClick()
                   Ui.OnShown(Of Emailus)(Sub(d)
                                              ' Send starts disabled; copying
                                              ' TextBox_Captcha_Random into TextBox_Captcha and
                                              ' clicking Button_Captcha passes the dialog's own
                                              ' captcha, which is separate from the splash
                                              ' screen's.
                                              Assert.False(d.Button_Send.Enabled)
                                              d.TextBox_Captcha.Text = d.TextBox_Captcha_Random.Text
                                              d.Button_Captcha.PerformClick()
                                              d.TextBox_Subject.Text = "Help " & kb
                                              ' A bare vbLf is written here; the check below turns
                                              ' stored CRLFs back into LF, so either line ending
                                              ' in the stored body passes.
                                              d.RichTextBox_Content.Text = "Line one" & vbLf & "line two"
                                              d.Button_Send.PerformClick()
                                              Assert.False(d.Button_Send.Enabled)
                                              d.Close()
                                          End Sub)
                   ' A label has no PerformClick, so the helper raises its Click the way the mouse
                   ' would.
                   Click(SplashScreen1.Label_Email_Us)
                   Assert.Contains("Your email was sent successfully, our support team will reply shortly.", Ui.Messages)
                   SplashScreen1.Close()
               End Sub)
        Dim mail = MailsOf(gmail & "@gmail.com").Single()
        ' The recipient is the fixed support address, while the X-Auth-User header must carry the
        ' account's mail id.
        Assert.Equal("<support@helpdesk.example>", mail.EnvelopeTo)
        Assert.Equal(gmail, mail.Headers("X-Auth-User"))
        Assert.Equal("Help " & kb, mail.Subject)
        Assert.Contains("Line one" & vbLf & "line two", mail.Body.Replace(vbCrLf, vbLf))
    End Sub

    <Fact>
    Public Sub Email_us_without_a_mail_account_in_preferences_sends_nothing()
        Dim kb = Db.NewAccount("ACTIVE")
        Dim email = CStr(Db.Scalar("select email_address from subscribertb where KB_ID=@p0", kb))
        Ui.Run(Sub()
                   Ui.Reset()
                   Splash()
                   My.Forms.Emailus = Nothing
                   SplashScreen1.TextBox_Enter_Email.Text = email
                   SplashScreen1.Button_Verify.PerformClick()
                   Ui.OnShown(Of Emailus)(Sub(d)
                                              d.TextBox_Captcha.Text = d.TextBox_Captcha_Random.Text
                                              d.Button_Captcha.PerformClick()
                                              d.TextBox_Subject.Text = "Help " & kb
                                              d.RichTextBox_Content.Text = "Hello"
                                              d.Button_Send.PerformClick()
                                              d.Close()
                                          End Sub)
                   Click(SplashScreen1.Label_Email_Us)
                   Assert.Equal({"Gmail account is not configured in the Preferences."}, Ui.Messages.ToArray())
                   SplashScreen1.Close()
               End Sub)
        ' MailsOf can't be used because no address is known to search on, so every stored file is
        ' scanned for the account number, which the subject would contain.
        Assert.Empty(Directory.GetFiles(MailFolder(), "*.eml").Where(Function(f) File.ReadAllText(f).Contains(kb)))
    End Sub

    <Fact>
    Public Sub Generate_mails_each_ticked_owner_a_billing_statement_and_saves_a_copy()
        Dim kb = OwnersAccount()
        Ui.Run(Sub()
                   Ui.Reset()
                   OpenGenerate()
                   Generate.Button_Email_Billing.PerformClick()
                   ' Clicking Send with nothing ticked must only produce the selection prompt; the
                   ' real send follows after TickAll.
                   Generate.Button_Send_BS.PerformClick()
                   Assert.Contains("Select an account by ticking the corresponding checkbox in SELECTED column of the datagridview.", Ui.Messages)
                   TickAll()
                   Generate.Button_Send_BS.PerformClick()
                   ' Waits for "...done..." in the log and, on failure, shows the log text as the
                   ' assertion message.
                   Assert.True(Ui.WaitFor(Function() Generate.TextBox_Log_Email_BS.Text.Contains("...done..."), 40), Generate.TextBox_Log_Email_BS.Text)
                   ' Label_ES counts the mails sent: one for each of the two owners.
                   Assert.Equal("2", Generate.Label_ES.Text)
                   Generate.Close()
               End Sub)
        ' The saved copies go into a folder named with today's date in yyyy-MM-dd form.
        Dim folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "AlbeLia®_Files\Emailed_Billing_Statement\" + DateTime.Now.ToString("yyyy-MM-dd"))
        For Each unit In {1, 2}
            Dim mail = MailsOf("o" & unit & kb.ToLower() & "@hoa.test").Single()
            Assert.StartsWith("Test Homes " & kb & " Billing Statement ", mail.Subject)
            Assert.Equal("<gm" & kb.ToLower() & "@gmail.com>", mail.Headers("X-Envelope-From"))
            Assert.Contains("Account Number: A" & unit & kb, mail.Body)
            Assert.Contains("Owner's Name: " & kb & ", Owner" & unit, mail.Body)
            ' Each saved copy is the mailed body followed by exactly one Environment.NewLine.
            Assert.Equal(mail.Body & Environment.NewLine, File.ReadAllText(Path.Combine(folder, kb & "_Owner" & unit & ".txt")))
        Next
        Dim first = MailsOf("o1" & kb.ToLower() & "@hoa.test").Single().Body
        Assert.Contains("Monthly Dues bill for " & DateTime.Now.ToString("yyyy-MM"), first)
        ' Owner 1's single unpaid 1500 dues bill from OwnersAccount appears as the balance, while
        ' owner 2, who has no bills, gets the "(No unpaid bill.)" line.
        Assert.Contains("Balance: 1,500.00", first)
        Assert.Contains("(No unpaid bill.)", MailsOf("o2" & kb.ToLower() & "@hoa.test").Single().Body)
    End Sub

    <Fact>
    Public Sub Generate_mails_a_memorandum_to_each_ticked_owner_and_takes_the_number()
        Dim kb = OwnersAccount()
        Dim memo = rnd.Next(1000, 999999)
        ' Storing memo - 1 means Generate must offer the next number, so a stored 4999 should show
        ' 5000; the final assertion then requires 5000 to be written back.
        Db.Exec("update admintb set Memo=@p0 where KB_ID=@p1", memo - 1, kb)
        Ui.Run(Sub()
                   Ui.Reset()
                   OpenGenerate()
                   Generate.Button_Email_Memo.PerformClick()
                   Assert.Equal(memo.ToString(), Generate.TextBox_Memo_Number.Text)
                   Generate.TextBox_Subject.Text = "Water interruption"
                   Generate.TextBox_Content.Text = "No water on Sunday " & kb
                   TickAll()
                   Generate.Button_Send_Memo.PerformClick()
                   Assert.True(Ui.WaitFor(Function() Generate.TextBox_Log_Memo.Text.Contains("...done..."), 40), Generate.TextBox_Log_Memo.Text)
                   Generate.Close()
               End Sub)
        For Each unit In {1, 2}
            Dim mail = MailsOf("o" & unit & kb.ToLower() & "@hoa.test").Single()
            Assert.Equal("Test Homes " & kb & " Memorandum No. " & memo & " (Water interruption)", mail.Subject)
            Assert.Contains("Subject: Water interruption", mail.Body)
            Assert.Contains("No water on Sunday " & kb, mail.Body)
        Next
        ' SpecialFolder.MyDocuments and Personal share one enum value, so this folder sits beside
        ' the billing statement folder checked in the earlier test.
        Dim saved = File.ReadAllText(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "AlbeLia®_Files\Emailed_Memorandum", "Memorandum_No_" & memo & "_" & DateTime.Now.ToString("yyyy-MM-dd") & ".txt"))
        Assert.Contains("Memorandum No. " & memo & vbCrLf, saved)
        Assert.Contains("No water on Sunday " & kb, saved)
        Assert.Equal(memo, CInt(Db.Scalar("select Memo from admintb where KB_ID=@p0", kb)))
    End Sub

    <Fact>
    Public Sub Generate_cancel_stops_a_running_send()
        Dim kb = OwnersAccount()
        Ui.Run(Sub()
                   Ui.Reset()
                   OpenGenerate()
                   Generate.Button_Email_Billing.PerformClick()
                   TickAll()
                   ' Cancels after the first mail of the billing send, then does the same again
                   ' for the memo send below.
                   SendThenCancel(Generate.Button_Send_BS)
                   Assert.Contains("Sending cancelled.", Generate.TextBox_Log_Email_BS.Text)
                   Assert.True(Generate.Button_Send_BS.Visible)

                   Generate.Button_Email_Memo.PerformClick()
                   Generate.TextBox_Subject.Text = "Meeting"
                   Generate.TextBox_Content.Text = "General assembly"
                   TickAll()
                   SendThenCancel(Generate.Button_Send_Memo)
                   Assert.Contains("Sending cancelled.", Generate.TextBox_Log_Memo.Text)
                   Assert.True(Generate.Button_Send_Memo.Visible)
                   ' Switching to the memo view hides the billing Send button and shows the memo
                   ' one.
                   Assert.False(Generate.Button_Send_BS.Visible)
                   Assert.Empty(Ui.Messages)
                   Generate.Close()
               End Sub)
        ' Owner 1 received exactly one mail from each cancelled send (a statement and a memo), and
        ' owner 2 received none.
        Assert.Equal(2, MailsOf("o1" & kb.ToLower() & "@hoa.test").Count)
        Assert.Empty(MailsOf("o2" & kb.ToLower() & "@hoa.test"))
        ' A cancelled memo send must not take a memo number, so Memo stays null.
        Assert.True(IsDBNull(Db.Scalar("select Memo from admintb where KB_ID=@p0", kb)))
    End Sub

    ''' <summary>Starts a send to the ticked owners, cancels it after the first mail and waits out the pause.</summary>
    Private Shared Sub SendThenCancel(send As Button)
        send.PerformClick()
        ' Label_ES reaching "1" means the first mail has gone out before Cancel is pressed.
        Assert.True(Ui.WaitFor(Function() Generate.Label_ES.Text = "1"))
        Generate.Button_Cancel.PerformClick()
        ' The predicate is never true, so this always runs to its limit of 7, which gives the send
        ' loop time to act on the cancel; the count staying at "1" proves that no second mail
        ' followed.
        Ui.WaitFor(Function() False, 7)
        Assert.Equal("1", Generate.Label_ES.Text)
    End Sub

    ' ---- setting up ----

    ''' <summary>A fresh splash screen (the default instance, which EmailEntered reads) past its captcha.</summary>
    Private Shared Sub Splash()
        ' Disposing the default instance gives a fresh form each time, and the default instance is
        ' the one EmailEntered reads.
        My.Forms.SplashScreen1 = Nothing
        SplashScreen1.Show()
        Gate.PassCaptcha(SplashScreen1)
    End Sub

    ''' <summary>Clicks a control the way a mouse click does (labels have no PerformClick).</summary>
    Private Shared Sub Click(c As Control)
        ' OnClick is Protected on Control, so it is reached through reflection with NonPublic and
        ' Instance; it raises the Click event, which runs the control's handlers.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' An account with a mail account in admintb and present owners in units 1 and 2 (last name
    ''' the account number, e-mail o1/o2 + account @hoa.test); owner 1 owes a 1,500.00 dues bill.
    ''' </summary>
    Private Shared Function OwnersAccount() As String
        Dim kb = Db.NewAccount("ACTIVE")
        ' Uses the same "gm" + lowercased account id convention that the billing test expects in
        ' X-Envelope-From.
        Db.Exec("update admintb set Gmail_ID=@p0, App_Password='app-pw' where KB_ID=@p1", "gm" & kb.ToLower(), kb)
        For Each unit In {1, 2}
            ' This updates rather than inserts, so rows for units 1 and 2 must already exist under
            ' the new account; @p1 serves both as Last_Name and as the KB_ID filter.
            Db.Exec("update unittb set Account_Number=@p0, Last_Name=@p1, First_Name=@p2, Email_Address=@p3, Status='Present Owner', Vehicles=0 where KB_ID=@p1 and Unit_Number=@p4",
                    "A" & unit & kb, kb, "Owner" & unit, "o" & unit & kb.ToLower() & "@hoa.test", unit)
        Next
        ' Transaction_Date and For_Month_Year are both today, which is why the statement shows
        ' "Monthly Dues bill for" with the current yyyy-MM.
        Db.Exec("insert into billtb (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Reference_Number,Transaction_Date,Transaction_Type,For_Month_Year,Amount,Bill_Status) values (@p0,1,@p1,'Owner1',@p0,'100000001',@p2,'Monthly Dues bill',@p2,1500,'Unpaid')",
                kb, "A1" & kb, DateTime.Today)
        Return kb
    End Function

    Private Shared Sub OpenGenerate()
        My.Forms.Generate = Nothing
        Generate.Show()
    End Sub

    Private Shared Sub TickAll()
        For Each r As DataGridViewRow In Generate.DataGridView_Generate.Rows
            ' Ticks the Selected cell of every grid row; the send buttons act only on ticked rows.
            r.Cells("Selected").Value = True
        Next
    End Sub

    ' ---- reading the stored messages ----

    Private Class Mail
        Public EnvelopeTo As String
        ''' <summary>
        ''' Header names are matched case-insensitively, so "subject" and "Subject" find the same
        ''' entry.
        ''' </summary>
        Public Headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Public Body As String
        Public ReadOnly Property Subject As String
            Get
                ' Throws KeyNotFoundException for a message that has no Subject header.
                Return Headers("Subject")
            End Get
        End Property
    End Class

    ''' <summary>The stand-in's folder: $SMTP_MAIL_DIR, else stubs/mail-out beside this file's folder.</summary>
    Private Shared Function MailFolder(<CallerFilePath> Optional source As String = "") As String
        Dim env = Environment.GetEnvironmentVariable("SMTP_MAIL_DIR")
        ' A non-empty SMTP_MAIL_DIR overrides the default location.
        If Not String.IsNullOrEmpty(env) Then Return env
        ' CallerFilePath supplies this source file's path at compile time, so the default folder
        ' is ../stubs/mail-out relative to the tests folder as it stood when built.
        Return Path.Combine(Path.GetDirectoryName(source), "..", "stubs", "mail-out")
    End Function

    ''' <summary>The stored messages whose envelope names the address as a recipient or as the sender.</summary>
    Private Shared Function MailsOf(address As String) As List(Of Mail)
        ' Files are taken in name order so results come back in a stable order; every call
        ' re-reads and re-parses the whole folder.
        Return Directory.GetFiles(MailFolder(), "*.eml").OrderBy(Function(f) f).Select(Function(f) Parse(File.ReadAllText(f))).
            Where(Function(m) m.Headers("X-Envelope-From") = "<" & address & ">" OrElse m.EnvelopeTo.Split(","c).Any(Function(a) a.Trim() = "<" & address & ">")).ToList()
    End Function

    Private Shared Function Parse(text As String) As Mail
        Dim m As New Mail
        ' The header block ends at the first blank line; a file without one gives -1, and
        ' Substring then throws.
        Dim split = text.IndexOf(vbCrLf & vbCrLf)
        ' Unfolds continued header lines: a CRLF followed by spaces or tabs becomes a single space
        ' before the block is split into lines.
        Dim head = Regex.Replace(text.Substring(0, split), "\r\n[ \t]+", " ")
        For Each line In head.Split({vbCrLf}, StringSplitOptions.None)
            Dim colon = line.IndexOf(":"c)
            ' colon > 0 skips lines without a header name, and only the first occurrence of a
            ' repeated header is kept.
            If colon > 0 AndAlso Not m.Headers.ContainsKey(line.Substring(0, colon)) Then m.Headers(line.Substring(0, colon)) = Words(line.Substring(colon + 1).Trim())
        Next
        m.EnvelopeTo = m.Headers("X-Envelope-To")
        ' Adding 4 skips the two CRLFs that separate the headers from the body.
        Dim body = text.Substring(split + 4)
        Dim charset = Encoding.UTF8
        Dim ct = If(m.Headers.ContainsKey("Content-Type"), m.Headers("Content-Type"), "")
        Dim cs = Regex.Match(ct, "charset=""?([\w-]+)", RegexOptions.IgnoreCase)
        ' The charset named in Content-Type is used for decoding the body; without one, UTF-8 is
        ' assumed.
        If cs.Success Then charset = Encoding.GetEncoding(cs.Groups(1).Value)
        Select Case If(m.Headers.ContainsKey("Content-Transfer-Encoding"), m.Headers("Content-Transfer-Encoding").ToLowerInvariant(), "")
            Case "base64" : m.Body = charset.GetString(Convert.FromBase64String(body))
            Case "quoted-printable" : m.Body = charset.GetString(QuotedPrintable(body))
            ' Any other transfer encoding, such as 7bit or 8bit, leaves the body text as it was
            ' read.
            Case Else : m.Body = body
        End Select
        Return m
    End Function

    ''' <summary>Decodes the encoded words (=?charset?B|Q?...?=) of a header value.</summary>
    Private Shared Function Words(value As String) As String
        ' Whitespace between two adjacent encoded words is not part of the text, so "=?utf-8?Q?a?=
        ' =?utf-8?Q?b?=" is first joined and decodes to "ab".
        value = Regex.Replace(value, "\?=\s+=\?", "?==?")
        Return Regex.Replace(value, "=\?([^?]+)\?([BbQq])\?([^?]*)\?=",
            Function(w)
                Dim enc = Encoding.GetEncoding(w.Groups(1).Value)
                If w.Groups(2).Value.ToUpperInvariant() = "B" Then Return enc.GetString(Convert.FromBase64String(w.Groups(3).Value))
                ' In Q encoding an underscore stands for a space, so it is swapped before the =XX
                ' escapes are decoded.
                Return enc.GetString(QuotedPrintable(w.Groups(3).Value.Replace("_", " ")))
            End Function)
    End Function

    Private Shared Function QuotedPrintable(text As String) As Byte()
        ' Removes soft line breaks, where a trailing "=" continues the line.
        text = text.Replace("=" & vbCrLf, "")
        Dim bytes As New List(Of Byte)
        Dim i = 0
        While i < text.Length
            ' "=" followed by two hex digits becomes one byte, so "=3D" adds 0x3D; a "=" without
            ' two hex digits after it is kept as a literal character.
            If text(i) = "="c AndAlso i + 2 < text.Length AndAlso Uri.IsHexDigit(text(i + 1)) AndAlso Uri.IsHexDigit(text(i + 2)) Then
                bytes.Add(Convert.ToByte(text.Substring(i + 1, 2), 16))
                i += 3
            Else
                ' Any other character is added as its UTF-8 bytes, which is only byte-exact for
                ' the plain ASCII that quoted-printable text normally contains.
                bytes.AddRange(Encoding.UTF8.GetBytes(text(i)))
                i += 1
            End If
        End While
        Return bytes.ToArray()
    End Function
End Class
