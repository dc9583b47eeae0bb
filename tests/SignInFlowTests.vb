''' <summary>
''' The splash screen's e-mail and password steps, subscribe_kb's prices, and Main's buttons.
''' </summary>
Public Class SignInFlowTests
    Private Shared Function EmailOf(kb As String) As String
        ' Tests sign in with whatever address NewAccount stored, read back from subscribertb.
        Return CStr(Db.Scalar("select email_address from subscribertb where KB_ID=@p0", kb))
    End Function

    Private Shared Function StatusOf(kb As String) As String
        ' The stored status is read separately because it can differ from what the splash shows,
        ' as in the expired-trial row of the theory.
        Return CStr(Db.Scalar("select status from subscribertb where KB_ID=@p0", kb))
    End Function

    ''' <summary>A fresh splash (default instance, as subscribe_kb uses it), past the captcha and Verify.</summary>
    Private Shared Function Verified(email As String) As SplashScreen1
        ' SplashScreen1 stays the default instance because subscribe_kb uses it, so it is reset to
        ' Nothing to get a new form each time.
        My.Forms.SplashScreen1 = Nothing
        SplashScreen1.Show()
        ' The captcha comes before Verify. After a refusal the splash goes back to the captcha,
        ' and it has to be passed again.
        Gate.PassCaptcha(SplashScreen1)
        SplashScreen1.TextBox_Enter_Email.Text = email
        SplashScreen1.Button_Verify.PerformClick()
        Return SplashScreen1
    End Function

    ''' <summary>Starts Main as the program does; splash answers the sign-in dialog of its Load.</summary>
    Private Shared Sub StartMain(splash As Action(Of SplashScreen1))
        Ui.Reset()
        ' The handler must be registered before Main.Show, since Main's Load shows the splash and
        ' the handler answers it there.
        Ui.OnShown(Of SplashScreen1)(splash)
        ' All three default instances are cleared so Load, the splash and preferences each start
        ' from a new form.
        My.Forms.SplashScreen1 = Nothing
        My.Forms.preferences = Nothing
        My.Forms.Main = Nothing
        Main.Show()
    End Sub

    ''' <summary>
    ''' Each row gives the stored status and days, then the shown status, the shown days, whether a
    ''' password is asked, and the status left stored. For example, ACTIVE with 0 days shows
    ''' SUSPENDED with 0 left and stores SUSPENDED. SUSPENDED with 30 days still shows 0.
    ''' TRIAL-ACTIVE with 0 days shows TRIAL-EXPIRED but keeps TRIAL-ACTIVE stored.
    ''' </summary>
    <Theory>
    <InlineData("ACTIVE", 30, "ACTIVE", "30", True, "ACTIVE")>
    <InlineData("ACTIVE", 0, "SUSPENDED", "0", False, "SUSPENDED")>
    <InlineData("SUSPENDED", 30, "SUSPENDED", "0", False, "SUSPENDED")>
    <InlineData("TRIAL-UNVERIFIED", 30, "TRIAL-UNVERIFIED", "30", True, "TRIAL-UNVERIFIED")>
    <InlineData("TRIAL-VERIFIED", 30, "TRIAL-VERIFIED", "30", True, "TRIAL-VERIFIED")>
    <InlineData("TRIAL-ACTIVE", 30, "TRIAL-ACTIVE", "30", True, "TRIAL-ACTIVE")>
    <InlineData("TRIAL-ACTIVE", 0, "TRIAL-EXPIRED", "0", False, "TRIAL-ACTIVE")>
    Public Sub Verify_shows_status_and_days_left_and_asks_a_password_only_while_days_remain(status As String, days As Integer, shown As String, left As String, asksPassword As Boolean, stored As String)
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Db.NewAccount(status, days)
                   Dim splash = Verified(EmailOf(kb))
                   ' The status label joins the e-mail and the shown status with " ---> ".
                   Assert.Equal(EmailOf(kb) & " ---> " & shown, splash.Label_KB_Email_Status_Actual.Text)
                   Assert.Equal(kb, splash.Label_KB_Account_Actual.Text)
                   Assert.Equal(left, splash.Label_Days_Remain_Actual.Text)
                   ' The password box appears only when the shown days are above zero.
                   Assert.Equal(asksPassword, splash.TextBox_KB_Password.Visible)
                   ' A paying account without days left is offered a renewal.
                   Assert.Equal(Not asksPassword AndAlso Not status.StartsWith("TRIAL"), splash.Button_Subscribe.Text = "RENEW SUBSCRIPTION")
                   ' This catches the case where the splash shows one status and writes another.
                   Assert.Equal(stored, StatusOf(kb))
                   splash.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Verify_refuses_a_malformed_email_and_offers_a_trial_to_an_unknown_one()
        Ui.Run(Sub()
                   Ui.Reset()
                   ' The handler records the address the EmailEntered dialog shows and then
                   ' cancels it, so the splash goes on without that dialog.
                   Dim offered As String = Nothing
                   Ui.OnShown(Of EmailEntered)(Sub(f)
                                                   offered = f.Label_Email_Entered.Text
                                                   f.Button_Cancel.PerformClick()
                                               End Sub)
                   Dim splash = Verified("someone@nowhere")
                   ' After the refusal the captcha is visible again, which is why the second
                   ' attempt below passes it before Verify.
                   Assert.Contains("Invalid Email Address.", Ui.Messages)
                   Assert.True(splash.TextBox_Captcha.Visible)

                   ' A random ten-character part keeps this address from matching any account left
                   ' behind by another run.
                   Dim unknown = "nobody" & Guid.NewGuid().ToString("N").Substring(0, 10) & "@hoa.test"
                   Gate.PassCaptcha(splash)
                   splash.TextBox_Enter_Email.Text = unknown
                   splash.Button_Verify.PerformClick()
                   ' An unknown address is passed on to EmailEntered as typed, and no password is
                   ' asked.
                   Assert.Equal(unknown, offered)
                   Assert.False(splash.TextBox_KB_Password.Visible)
                   splash.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Verify_refuses_every_account_while_the_released_version_is_not_KB03()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Db.NewAccount("ACTIVE")
                   Dim email = EmailOf(kb)
                   My.Forms.SplashScreen1 = Nothing
                   SplashScreen1.Show()
                   Gate.PassCaptcha(SplashScreen1)
                   SplashScreen1.TextBox_Enter_Email.Text = email
                   ' albeliatb is shared: the other version holds only for this one click.
                   Db.Exec("update albeliatb set KB_Version='KB04' where status='release_owner'")
                   ' The Finally restores KB03 even if the click throws, so other tests that read
                   ' albeliatb still see the version they expect.
                   Try
                       SplashScreen1.Button_Verify.PerformClick()
                   Finally
                       Db.Exec("update albeliatb set KB_Version='KB03' where status='release_owner'")
                   End Try
                   ' The message names the version found, KB04, and the application is asked to
                   ' exit.
                   Assert.Contains(Ui.Messages, Function(m) m.StartsWith("An updated version") AndAlso m.Contains("new version KB04"))
                   Assert.True(Ui.ExitRequested)
                   SplashScreen1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Password_moves_a_trial_on_and_opens_preferences_then_Main()
        Ui.Run(Sub()
                   Ui.Reset()
                   ' As the sign-up leaves it: no preferences yet.
                   Dim kb = Db.NewAccount("TRIAL-UNVERIFIED", 183)
                   Db.Exec("update admintb set HOA_Name=null, App_Installation_Date=null where KB_ID=@p0", kb)
                   Dim email = EmailOf(kb)
                   ' The splash on its own: preferences' first run hides Main from the taskbar, which
                   ' under Mono re-creates a Main window that is being shown and leaves one behind.
                   My.Forms.Main = Nothing
                   My.Forms.preferences = Nothing
                   Dim splash = Verified(email)
                   splash.TextBox_KB_Password.Text = "123456"
                   ' The first correct password moves TRIAL-UNVERIFIED to TRIAL-VERIFIED,
                   ' congratulates the user and opens preferences with its first-run Save.
                   splash.Button_EnterKB.PerformClick()
                   Assert.Equal("TRIAL-VERIFIED", StatusOf(kb))
                   Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Congratulations!"))
                   Assert.True(preferences.Visible)
                   Assert.True(preferences.Button_Preferences_Save.Visible)
                   preferences.Close()

                   ' Verified but preferences never saved: back to preferences, status kept.
                   My.Forms.preferences = Nothing
                   splash = Verified(email)
                   splash.TextBox_KB_Password.Text = "123456"
                   splash.Button_EnterKB.PerformClick()
                   Assert.Equal("TRIAL-VERIFIED", StatusOf(kb))
                   ' The second sign-in asks again for the missing information and leaves the
                   ' status unchanged.
                   Assert.Contains("Click OK to complete the required information.", Ui.Messages)
                   Assert.True(preferences.Visible)
                   preferences.Close()

                   ' As preferences' Save and a first owner leave it; a larger package tops up units.
                   Db.Exec("update admintb set HOA_Name='Test Homes', App_Installation_Date=@p1 where KB_ID=@p0", kb, DateTime.Now.AddMinutes(-1))
                   Db.Exec("update unittb set Account_Number='000000001', Status='Present Owner' where KB_ID=@p0 and Unit_Number=1", kb)
                   Db.Exec("update subscribertb set package_unit_count='5' where KB_ID=@p0", kb)
                   ' Signing in through Main's Load now moves the trial to TRIAL-ACTIVE, shows
                   ' Main with the association name, and brings the units to 5.
                   StartMain(Sub(s) Gate.SignIn(s, email, "123456"))
                   Assert.Equal("TRIAL-ACTIVE", StatusOf(kb))
                   Assert.True(Main.Visible)
                   Assert.False(preferences.Visible)
                   Assert.Equal("Test Homes", Main.Label_HOA.Text)
                   Assert.Equal(5L, CLng(Db.Scalar("select count(*) from unittb where KB_ID=@p0", kb)))
                   ' The sign-in path logs "Number of units generated up to 5", a different text
                   ' from preferences' update, so this pattern matches only this path.
                   Assert.Equal(1L, CLng(Db.Scalar("select count(*) from logtb where KB_ID=@p0 and Log like 'Number of units generated up to 5%'", kb)))
                   Main.Hide()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_wrong_password_goes_back_to_the_captcha()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Db.NewAccount("ACTIVE")
                   Dim splash = Verified(EmailOf(kb))
                   ' A password different from the one the other tests sign in with.
                   splash.TextBox_KB_Password.Text = "654321"
                   splash.Button_EnterKB.PerformClick()
                   ' A wrong password sends the splash back to the captcha with the password box
                   ' hidden, so the whole sign-in starts over.
                   Assert.Contains(Ui.Messages, Function(m) m.StartsWith("You have entered a wrong password."))
                   Assert.True(splash.Visible)
                   Assert.True(splash.TextBox_Captcha.Visible)
                   Assert.False(splash.TextBox_KB_Password.Visible)
                   splash.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Remember_me_fills_in_the_email_and_password_at_the_next_sign_in()
        Ui.Run(Sub()
                   Dim kb = Db.NewAccount("ACTIVE")
                   Dim email = EmailOf(kb)
                   ' The Finally resets Remember, User_Name and Password and saves My.Settings,
                   ' because these persist past the test and would fill in later sign-ins.
                   Try
                       StartMain(Sub(s)
                                     Gate.PassCaptcha(s)
                                     s.TextBox_Enter_Email.Text = email
                                     s.Button_Verify.PerformClick()
                                     s.TextBox_KB_Password.Text = "123456"
                                     ' Checking Remember before EnterKB is what makes the first
                                     ' sign-in store the e-mail and password.
                                     s.CheckBox_Remember.Checked = True
                                     s.Button_EnterKB.PerformClick()
                                 End Sub)
                       Assert.Equal("Yes", My.Settings.Remember)
                       Main.Hide()

                       Dim filled As String() = Nothing
                       StartMain(Sub(s)
                                     Gate.PassCaptcha(s)
                                     ' The e-mail is read before Verify, so it shows the address
                                     ' was already filled in when the splash opened.
                                     Dim typed = s.TextBox_Enter_Email.Text
                                     s.Button_Verify.PerformClick()
                                     ' The password box and the Remember box are captured after
                                     ' Verify, just before EnterKB completes the second sign-in.
                                     filled = {typed, s.TextBox_KB_Password.Text, s.CheckBox_Remember.Checked.ToString()}
                                     s.Button_EnterKB.PerformClick()
                                 End Sub)
                       Assert.Equal({email, "123456", "True"}, filled)
                       Assert.True(Main.Visible)
                       Main.Hide()
                   Finally
                       My.Settings.Remember = "No"
                       My.Settings.User_Name = String.Empty
                       My.Settings.Password = String.Empty
                       My.Settings.Save()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub Subscribe_prices_the_chosen_unit_package_and_period()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Db.NewAccount("TRIAL-ACTIVE", 30)
                   Dim splash = Verified(EmailOf(kb))
                   splash.Button_Subscribe.PerformClick()
                   Assert.True(subscribe_kb.Visible)
                   ' Label_TRD shows the account's 30 remaining days.
                   Assert.Equal("30", subscribe_kb.Label_TRD.Text)
                   ' The payment buttons start disabled and are enabled once a package and a
                   ' period have been chosen.
                   Assert.False(subscribe_kb.Button_Gcash.Enabled)
                   subscribe_kb.RadioButton_200_Units.Checked = True
                   subscribe_kb.RadioButton_12_Month.Checked = True
                   ' Changing only the period reprices the same 200-unit package: 3780 for 12
                   ' months and 350 for one month.
                   Assert.Equal("3780", subscribe_kb.Label_Amount_Subscription.Text)
                   subscribe_kb.RadioButton_1_Month.Checked = True
                   Assert.Equal("350", subscribe_kb.Label_Amount_Subscription.Text)
                   Assert.True(subscribe_kb.Button_Gcash.Enabled AndAlso subscribe_kb.Button_Paypal.Enabled)
                   subscribe_kb.Close()
                   splash.Close()
               End Sub)
    End Sub
End Class

Public Class MainMenuTests
    <Fact>
    Public Sub Each_Main_button_opens_its_form_and_Preferences_asks_the_admin_password_first()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Db.NewAccount("ACTIVE")
                   ' Unit transaction lists present owners, and the report wants a transaction.
                   Db.Exec("update unittb set Account_Number='000000001', First_Name='Ana', Last_Name='Cruz', Status='Present Owner', Active='Yes' where KB_ID=@p0 and Unit_Number=1", kb)
                   ' One unpaid 500 Monthly Dues bill for that owner, dated today, gives the
                   ' reports form a transaction to show.
                   Db.Exec("insert into billtb (KB_ID,Unit_Number,Account_Number,Transaction_Reference_Number,Transaction_Date,Transaction_Type,Amount,Bill_Status) values (@p0,1,'000000001','000000001',CURDATE(),'Monthly Dues',500,'Unpaid')", kb)
                   ' This prepares the answer to the sign-in that Main's Load asks for, using this
                   ' account's e-mail.
                   Gate.SignInWhenAsked(CStr(Db.Scalar("select email_address from subscribertb where KB_ID=@p0", kb)), "123456")
                   My.Forms.SplashScreen1 = Nothing
                   My.Forms.Main = Nothing
                   Main.Show()
                   ' Each form is looked up through a function after its button is clicked. The
                   ' check then sees the default instance the click showed, not one created or
                   ' disposed earlier in the loop.
                   Dim targets As New List(Of KeyValuePair(Of Button, Func(Of Form))) From {
                       New KeyValuePair(Of Button, Func(Of Form))(Main.Button_Unit, Function() Unit_management),
                       New KeyValuePair(Of Button, Func(Of Form))(Main.buttonHomeowner, Function() unittransaction),
                       New KeyValuePair(Of Button, Func(Of Form))(Main.button_expenses, Function() expenses),
                       New KeyValuePair(Of Button, Func(Of Form))(Main.Button_Other_Income, Function() other_income),
                       New KeyValuePair(Of Button, Func(Of Form))(Main.buttonReports, Function() reports),
                       New KeyValuePair(Of Button, Func(Of Form))(Main.Button_Generate_Bill, Function() Generate),
                       New KeyValuePair(Of Button, Func(Of Form))(Main.Button_Log, Function() Logs),
                       New KeyValuePair(Of Button, Func(Of Form))(Main.Button_Help, Function() HelpKB)}
                   For Each t In targets
                       t.Key.PerformClick()
                       Dim f = t.Value.Invoke()
                       ' The failure message names the form that did not open.
                       Assert.True(f.Visible, f.Name & " did not open")
                       f.Close()
                   Next

                   Ui.OnShown(Of LoginFormAdmin)(Sub(f)
                                                     f.PasswordTextBox.Text = "123456"
                                                     f.OK.PerformClick()
                                                 End Sub)
                   ' Preferences is reached only through the admin password dialog, which the
                   ' handler above answers.
                   Main.ButtonAdmin.PerformClick()
                   Assert.True(preferences.Visible)
                   ' This path must not show the internet connection check message.
                   Assert.DoesNotContain(Ui.Messages, Function(m) m.Contains("Checking your internet connection"))
                   preferences.Close()
                   Main.Hide()
               End Sub)
    End Sub
End Class

Public Class HelpTests
    <Fact>
    Public Sub Help_shows_a_topic_searches_the_stored_help_and_shows_a_result()
        Ui.Run(Sub()
                   Ui.Reset()
                   My.Forms.HelpKB = Nothing
                   HelpKB.Show()
                   ' The help opens on the introduction. Find with True also searches child nodes,
                   ' so Node_Features is located at any depth.
                   Assert.StartsWith("INTRODUCTION", HelpKB.RichTextBox_Help.Text)
                   HelpKB.TreeView_Help.SelectedNode = HelpKB.TreeView_Help.Nodes.Find("Node_Features", True)(0)
                   Assert.StartsWith("FEATURES", HelpKB.RichTextBox_Help.Text)

                   HelpKB.TextBoxSearch.Text = "AirBnB"
                   HelpKB.Button_Search_Help.PerformClick()
                   Assert.True(HelpKB.DataGridViewHelp.Visible)
                   ' "AirBnB" must match exactly one stored help entry.
                   Assert.Equal(1, HelpKB.DataGridViewHelp.Rows.Count)
                   ' A click on the first result's cell, as the grid raises it.
                   GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(HelpKB.DataGridViewHelp, {New DataGridViewCellEventArgs(0, 0)})
                   Assert.StartsWith("OPTIONAL TRANSACTION TO CHOOSE", HelpKB.RichTextBox_Help.Text)

                   HelpKB.TextBoxSearch.Text = "zzqqxx"
                   HelpKB.Button_Search_Help.PerformClick()
                   ' A search with no match writes this text and brings the topic tree back into
                   ' view.
                   Assert.Equal("...nothing found...", HelpKB.RichTextBox_Help.Text)
                   Assert.True(HelpKB.TreeView_Help.Visible)
                   HelpKB.Close()
               End Sub)
    End Sub
End Class
