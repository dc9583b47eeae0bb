''' <summary>
''' Preferences' first-run Save and later Update, the admin password in front of them, and Logs.
''' </summary>
Public Class PreferencesTests
    Private Shared Function Value(sql As String, kb As String) As Object
        Return Db.Scalar(sql, kb)
    End Function

    ''' <summary>
    ''' Counts the account's log rows whose text starts with the given text, since % is appended to
    ''' a LIKE pattern. For example, Logged(kb, "Association name updated") also matches
    ''' "Association name updated to Sunrise Homes", so a zero count proves no entry of that kind
    ''' was written.
    ''' </summary>
    Private Shared Function Logged(kb As String, text As String) As Long
        Return CLng(Db.Scalar("select count(*) from logtb where KB_ID=@p0 and Log like @p1", kb, text & "%"))
    End Function

    ''' <summary>A trial account as the sign-up leaves it: no preferences and no units yet.</summary>
    Private Shared Function FirstRun() As String
        Dim kb = Db.NewAccount("TRIAL-VERIFIED", 183, 0)
        ' Clearing HOA_Name and App_Installation_Date puts admintb back in the state where the
        ' form is expected to show its first-run Save button, as asserted just below.
        Db.Exec("update admintb set HOA_Name=null, App_Installation_Date=null where KB_ID=@p0", kb)
        ' The package size of 100 is the number of units and tenants the successful Save must
        ' generate.
        Db.Exec("update subscribertb set package_unit_count='100' where KB_ID=@p0", kb)
        ' Setting the default instances to Nothing makes the next reference to preferences build a
        ' new form, so controls filled in an earlier test do not carry over.
        My.Forms.Main = Nothing
        My.Forms.preferences = Nothing
        preferences.Show()
        Assert.True(preferences.Button_Preferences_Save.Visible)
        ' Every required field but the Gmail account is filled. The missing-field test relies on
        ' that gap, and the success test supplies the address before clicking Save.
        preferences.TextBox_HOA_Name.Text = "Sunrise Homes"
        preferences.TextBox_App_Password.Text = "abcd efgh ijkl"
        preferences.CheckBox_Monthly_Dues.Checked = True
        preferences.TextBox_Monthly_Dues_FA.Text = "1500"
        Return kb
    End Function

    <Fact>
    Public Sub First_run_Save_stores_the_settings_makes_100_units_and_restarts()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = FirstRun()
                   preferences.TextBox_Gmail_ID.Text = "sunrise.hoa@gmail.com"
                   ' The reference is kept because, once this form disposes, reading preferences
                   ' again would create a new default instance, and IsDisposed would then be
                   ' checked on the wrong object.
                   Dim form = preferences
                   form.Button_Preferences_Save.PerformClick()
                   ' The units go in in the background; the form then says it restarts and closes.
                   ' (Application.Restart cannot run under the test host: it has no entry assembly.)
                   Assert.True(Ui.WaitFor(Function() form.IsDisposed, 60), String.Join(" / ", Ui.Messages))
                   Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Preferences saved successfully. AlbeLia® will restart"))
                   Dim row = Db.Table("select * from admintb where KB_ID=@p0", kb).Rows(0)
                   Assert.Equal("Sunrise Homes", row("HOA_Name"))
                   Assert.Equal("sunrise.hoa@gmail.com", row("Gmail_ID"))
                   Assert.Equal("No", row("OMI"))
                   ' Monthly_Dues is compared as text, so the typed 1500 must read back as
                   ' 1500.00. The water bill was never ticked, so it must stay No.
                   Assert.Equal({"Yes", "Yes", "1500.00", "No"}, {row("Monthly_Dues_Bill"), row("Monthly_Dues_Fixed_Amount"), row("Monthly_Dues").ToString(), row("Water_Bill")})
                   ' FirstRun cleared this column, so a value here shows the Save wrote it.
                   Assert.False(IsDBNull(row("App_Installation_Date")))
                   ' Counting distinct unit numbers checks that 100 different units exist, not
                   ' just 100 rows. The tenant count checks one row per unit.
                   Assert.Equal(100L, CLng(Value("select count(distinct Unit_Number) from unittb where KB_ID=@p0", kb)))
                   Assert.Equal(100L, CLng(Value("select count(*) from tenanttb where KB_ID=@p0", kb)))
                   ' Each of the three log entries must be written exactly once.
                   Assert.Equal(1L, Logged(kb, "Association name updated to Sunrise Homes"))
                   Assert.Equal(1L, Logged(kb, "Monthly dues bill is activated."))
                   Assert.Equal(1L, Logged(kb, "Maximum number of units up to 100 were generated"))
               End Sub)
    End Sub

    <Fact>
    Public Sub First_run_Save_stops_at_a_missing_required_field()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = FirstRun()
                   ' Gmail_ID is the only field FirstRun leaves empty, so this click must stop at
                   ' its check.
                   preferences.Button_Preferences_Save.PerformClick()
                   Assert.Contains("Gmail Account is required.", Ui.Messages)
                   Assert.True(preferences.Visible)
                   ' None of the work after the check ran: no install date, no dues, no units and
                   ' no exit request. The form is still open, so the test closes it itself.
                   Assert.True(IsDBNull(Value("select App_Installation_Date from admintb where KB_ID=@p0", kb)))
                   Assert.True(IsDBNull(Value("select Monthly_Dues from admintb where KB_ID=@p0", kb)))
                   Assert.Equal(0L, CLng(Value("select count(*) from unittb where KB_ID=@p0", kb)))
                   Assert.False(Ui.ExitRequested)
                   preferences.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Update_writes_only_what_changed_starts_a_bill_turned_on_and_tops_up_units()
        Ui.Run(Sub()
                   Ui.Reset()
                   ' The account starts with 3 as its last argument. The package is then raised to
                   ' 5, and the count of 5 further down shows the update fills the gap rather than
                   ' adding 5 more.
                   Dim kb = Db.NewAccount("ACTIVE", 30, 3)
                   ' As a first-run Save and one owner leave it; the package has grown to 5 units.
                   Saved(kb)
                   ' Unit 1 gets owner account 000000001. The previoustb row checked after the
                   ' update is looked up by this account number.
                   Db.Exec("update unittb set Account_Number='000000001', First_Name='Ana', Last_Name='Cruz', Status='Present Owner', Active='Yes' where KB_ID=@p0 and Unit_Number=1", kb)
                   Db.Exec("update subscribertb set package_unit_count='5' where KB_ID=@p0", kb)
                   My.Forms.preferences = Nothing
                   ' The reference is kept for the IsDisposed check at the end, since the form
                   ' closes itself after a successful update.
                   Dim form = preferences
                   preferences.Show()
                   ' Saved set App_Installation_Date, so the form opens with Update instead of
                   ' Save.
                   Assert.True(preferences.Button_Preferences_Update.Visible)
                   ' Only the water fields change. The log assertions below then show that
                   ' untouched settings are neither written nor logged.
                   preferences.CheckBox_Water.Checked = True
                   preferences.TextBox_Water_Rate.Text = "25"
                   preferences.TextBox_Water_Minimum.Text = "150"
                   preferences.TextBox_Water_Connection.Text = "1000"
                   preferences.Button_Preferences_Update.PerformClick()
                   ' The wait's failure message joins all collected messages, so an unexpected
                   ' dialog shows up in the test output.
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("Preferences updated successfully.")), String.Join(" / ", Ui.Messages))

                   Dim row = Db.Table("select * from admintb where KB_ID=@p0", kb).Rows(0)
                   ' Each amount reads back with two decimals: 25 becomes 25.00, 150 becomes
                   ' 150.00 and 1000 becomes 1000.00.
                   Assert.Equal({"Yes", "25.00", "150.00", "1000.00"}, {row("Water_Bill"), row("Water_Rate").ToString(), row("Water_Minimum").ToString(), row("Water_Connection_Fee").ToString()})
                   ' Turning water on gives the present owner a previous month-year of the first
                   ' day of the current month. Both sides are compared as dates, so the time of
                   ' day cannot fail the check.
                   Assert.Equal(FirstDayOfMonth(Date.Now).Date, CDate(Db.Scalar("select Previous_Month_Year_Water from previoustb where KB_ID=@p0 and Account_Number='000000001'", kb)))
                   Assert.Equal(1L, Logged(kb, "Water bill is activated."))
                   ' Fees that were already off are not written or logged again.
                   Assert.Equal(0L, Logged(kb, "Membership Fee bill is deactivated."))
                   Assert.Equal(0L, Logged(kb, "New Tenant Fee bill is deactivated."))
                   ' The name, Gmail, password and dues were not touched. "Monthly dues" as a
                   ' prefix catches any entry that starts with it.
                   Assert.Equal(0L, Logged(kb, "Association name updated"))
                   Assert.Equal(0L, Logged(kb, "Gmail Account updated"))
                   Assert.Equal(0L, Logged(kb, "App Password updated"))
                   Assert.Equal(0L, Logged(kb, "Monthly dues"))
                   Assert.Equal(5L, CLng(Value("select count(*) from unittb where KB_ID=@p0", kb)))
                   Assert.Equal(1L, Logged(kb, "Maximum number of units subscribed: 5"))
                   Assert.True(form.IsDisposed)

                   ' An account with no unit rows yet gets the whole package.
                   Dim bare = Db.NewAccount("ACTIVE", 30, 0)
                   Saved(bare)
                   ' A package of 2 on an account with no unit rows must produce exactly 2 units.
                   Db.Exec("update subscribertb set package_unit_count='2' where KB_ID=@p0", bare)
                   ' Clearing the messages keeps the first update's success message from
                   ' satisfying the wait below.
                   Ui.Messages.Clear()
                   My.Forms.preferences = Nothing
                   preferences.Show()
                   ' No field changes here; the click exists only to trigger the unit top-up.
                   preferences.Button_Preferences_Update.PerformClick()
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("Preferences updated successfully.")), String.Join(" / ", Ui.Messages))
                   Assert.Equal(2L, CLng(Value("select count(*) from unittb where KB_ID=@p0", bare)))
               End Sub)
    End Sub

    ''' <summary>As a first-run Save leaves the settings.</summary>
    Private Shared Sub Saved(kb As String)
        ' NOW() fills the install date, and every bill except monthly dues is set to No. That is
        ' why the update test expects no deactivation entries for fees that stay off.
        Db.Exec("update admintb set Gmail_ID='hoa@gmail.com', App_Password='pw', OMI='No', Officer_Monthly_Incentive=0, Monthly_Dues_Bill='Yes', Monthly_Dues=1500, Monthly_Dues_Fixed_Amount='Yes', " &
                "Water_Bill='No', Electricity_Bill='No', Parking_Bill='No', Membership_Bill='No', New_Tenant_Bill='No', Other_Bill='No', App_Installation_Date=NOW() where KB_ID=@p0", kb)
    End Sub
End Class

Public Class AdminLoginTests
    <Fact>
    Public Sub Admin_password_opens_preferences_and_logs_the_access_and_a_wrong_one_does_not()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Db.NewAccount("ACTIVE")
                   My.Forms.Main = Nothing
                   My.Forms.preferences = Nothing
                   My.Forms.LoginFormAdmin = Nothing
                   ' ShowDialog blocks until the dialog closes, so the handler registered here
                   ' types the password and clicks OK from inside it.
                   Ui.OnShown(Of LoginFormAdmin)(Sub(f)
                                                     f.PasswordTextBox.Text = "111111"
                                                     f.OK.PerformClick()
                                                 End Sub)
                   LoginFormAdmin.ShowDialog()
                   ' "111111" is refused: a message appears and preferences never opens.
                   Assert.Contains("Wrong Password!", Ui.Messages)
                   Assert.False(preferences.Visible)

                   ' A closed dialog stays the default instance: start a new one, as Main's button would.
                   Ui.Reset()
                   My.Forms.LoginFormAdmin = Nothing
                   Ui.OnShown(Of LoginFormAdmin)(Sub(f)
                                                     f.PasswordTextBox.Text = "123456"
                                                     f.OK.PerformClick()
                                                 End Sub)
                   LoginFormAdmin.ShowDialog()
                   Assert.True(preferences.Visible)
                   ' Exactly one access entry is expected, which also shows the refused attempt
                   ' logged nothing.
                   Assert.Equal(1L, CLng(Db.Scalar("select count(*) from logtb where KB_ID=@p0 and Log like 'Preferences data were accessed.%'", kb)))
                   preferences.Close()
               End Sub)
    End Sub
End Class

Public Class LogsTests
    Private Shared Function Shown() As String()
        ' The Log column is read row by row in grid order, so the assertions check both the
        ' entries and their order.
        Return Logs.DataGridViewLog.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("Log").Value)).ToArray()
    End Function

    <Fact>
    Public Sub Logs_lists_the_account_log_searches_it_and_clears_the_search()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Db.NewAccount("ACTIVE")
                   ' The two entries are two and one minutes old. The expected order lists the
                   ' older one first.
                   Db.Exec("insert into logtb (KB_ID,Log_Date,Log) values (@p0,@p1,'Association name updated to Test Homes'),(@p0,@p2,'Water bill is activated.')", kb, DateTime.Now.AddMinutes(-2), DateTime.Now.AddMinutes(-1))
                   My.Forms.Logs = Nothing
                   Logs.Show()
                   Assert.Equal({"Association name updated to Test Homes", "Water bill is activated."}, Shown())

                   ' The lower-case "water" finds "Water bill is activated.", so the search does
                   ' not depend on letter case.
                   Logs.TextBoxSearch.Text = "water"
                   Logs.Button_Search_Log.PerformClick()
                   Assert.Equal({"Water bill is activated."}, Shown())

                   ' A term with no match leaves a message rather than an empty grid being the
                   ' only sign.
                   Logs.TextBoxSearch.Text = "zzqqxx"
                   Logs.Button_Search_Log.PerformClick()
                   Assert.Contains("Nothing found.", Ui.Messages)

                   ' Clear restores the full list of both entries.
                   Logs.Button_Clear_Log.PerformClick()
                   Assert.Equal(2, Shown().Length)
                   Logs.Close()
               End Sub)
    End Sub
End Class
