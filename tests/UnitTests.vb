Imports System.Reflection

''' <summary>
''' Units (Unit_management, LoginFormHomeownerDelete, LoginFormTenantDelete) and unittransaction,
''' run through the forms as a user would, on an account of their own.
''' </summary>
Public Class UnitTests

    ' admintb as preferences leaves it: meters and parking off, monthly dues on, OMI as asked.
    Private Shared Function Account(omi As String) As String
        ' Each test calls this for its own KB_ID, and every query below filters on that KB_ID, so
        ' rows left by other tests never enter the counts.
        Dim kb = Db.NewAccount("ACTIVE")
        ' The omi argument decides whether making an officer creates an incentive row: the "Yes"
        ' tests expect one billtb row. That row's amount is the 500 set here, and the test
        ' compares it as 500D. With meter, parking and membership bills set to No, the bills these
        ' tests check only come from the settings they exercise.
        Db.Exec("update admintb set OMI=@p1,Officer_Monthly_Incentive=500,Monthly_Dues_Bill='Yes',Monthly_Dues=100,Monthly_Dues_Fixed_Amount='Yes',Water_Bill='No',Electricity_Bill='No',Parking_Bill='No',Membership_Bill='No',New_Tenant_Bill='Yes',New_Tenant_Fee=200,New_Tenant_Fixed_Amount='Yes',Other_Bill='No' where KB_ID=@p0", kb, omi)
        Return kb
    End Function

    ' An owner as an earlier Button_Add_Owner would have left it (the unit's empty row removed).
    Private Shared Sub Owner(kb As String, unit As Integer, acct As String, last As String, status As String, started As DateTime, Optional officer As String = "No")
        ' The unit's placeholder row is the one with a null Account_Number. Only that row is
        ' removed, so calling Owner twice for one unit keeps both owner rows, as the owner-history
        ' tests need. Active becomes "Yes" only for a "Present Owner".
        Db.Exec("delete from unittb where KB_ID=@p0 and Unit_Number=@p1 and Account_Number is null", kb, unit)
        Db.Exec("insert into unittb (KB_ID,Unit_Number,Unit_Location,Account_Number,First_Name,Last_Name,Email_Address,Mobile_Phone,Unit_Area,Status,Owner_Date_Started,Water_Meter_Serial_Number,Initial_Water_Meter_Reading,Electricity_Meter_Serial_Number,Initial_Electricity_Meter_Reading,Vehicles,Bill_Monthly_Dues,Officer,Active,Membership_Fee) values (@p0,@p1,'Block 1',@p2,'JUAN',@p3,'juan@hoa.test','09171234567',50,@p4,@p5,'0',0,'0',0,0,'Yes',@p6,@p7,'Not Yet Billed')",
                kb, unit, acct, last, status, started, officer, If(status = "Present Owner", "Yes", "No"))
        ' The previoustb row is stamped with FirstDayOfMonth(Now). The tests compare
        ' Previous_Month_Year_OMI against that same expression.
        Db.Exec("insert into previoustb (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Previous_Month_Year_MD) values (@p0,@p1,@p2,'JUAN',@p3,@p4)", kb, unit, acct, last, FirstDayOfMonth(Now))
    End Sub

    Private Shared Sub Tenant(kb As String, unit As Integer, acct As String, last As String, status As String, started As DateTime, Optional fee As String = "Not Yet Billed")
        ' The tenant's placeholder row is removed in the same way as in Owner. The fee defaults to
        ' "Not Yet Billed"; passing "Billed" is how the delete-refusal test gets a tenant that
        ' must not be deleted.
        Db.Exec("delete from tenanttb where KB_ID=@p0 and Unit_Number=@p1 and Tenant_Account_Number is null", kb, unit)
        Db.Exec("insert into tenanttb (KB_ID,Unit_Number,Tenant_Account_Number,First_Name,Last_Name,Email_Address,Mobile_Phone,Status,Tenant_Date_Started,New_Tenant_Fee) values (@p0,@p1,@p2,'ANA',@p3,'ana@hoa.test','09181234567',@p4,@p5,@p6)",
                kb, unit, acct, last, status, started, fee)
    End Sub

    Private Shared Function Open() As Unit_management
        ' All three default instances are cleared, so each test gets a new Unit_management and new
        ' delete dialogs. Nothing typed or loaded in an earlier test can leak in, and Ui sees the
        ' dialogs as new forms.
        My.Forms.LoginFormTenantDelete = Nothing
        My.Forms.LoginFormHomeownerDelete = Nothing
        My.Forms.Unit_management = Nothing
        Unit_management.Show()
        Return Unit_management
    End Function

    ''' <summary>
    ''' The match goes through Convert.ToString, so a numeric cell matches "2" and an empty cell
    ''' reads as "". The first matching row wins. When nothing matches, it throws with the grid's
    ''' name rather than returning an index the caller would then misuse.
    ''' </summary>
    Private Shared Function RowOf(grid As DataGridView, column As String, value As String) As Integer
        For Each r As DataGridViewRow In grid.Rows
            If Convert.ToString(r.Cells(column).Value) = value Then Return r.Index
        Next
        Throw New Exception(value & " not in " & grid.Name)
    End Function

    ' A left click on a row, as the grid raises it.
    Private Shared Sub Click(grid As DataGridView, row As Integer)
        ' OnCellClick is protected, so reflection raises it with column 0 and the given row. That
        ' runs the form's CellClick handlers just as a real click would.
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(0, row)})
    End Sub

    ' A right click on a row, which picks the row for the context menu.
    Private Shared Sub RightClick(grid As DataGridView, row As Integer)
        ' The args carry a right button at point 1,1 with one click and no wheel delta. That lets
        ' the form's CellMouseDown handler pick the row before a context menu item is clicked.
        GetType(DataGridView).GetMethod("OnCellMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New DataGridViewCellMouseEventArgs(0, row, 1, 1, New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0))})
    End Sub

    ''' <summary>
    ''' Every field that adding or updating an owner asks for is filled. Passing "" as the last name
    ''' leaves exactly one field missing. Area "75.5" checks that a decimal area is accepted.
    ''' </summary>
    Private Shared Sub FillOwner(f As Unit_management, last As String)
        f.Textbox_First_Name.Text = "MARIA"
        f.Textbox_Last_Name.Text = last
        f.Textbox_Email.Text = "maria@hoa.test"
        f.Textbox_Mobile.Text = "09170000001"
        f.TextBox_Area.Text = "75.5"
        f.TextBox_Unit_Location.Text = "Block 2 Lot 3"
        f.ComboBox_Bill_MD.SelectedItem = "Yes"
        f.ComboBox_Officer.SelectedItem = "Yes"
        f.ComboBox_Active.SelectedItem = "Yes"
    End Sub

    ' The forms report a failed query as a message box, not an exception.
    Private Shared Sub NoErrors()
        ' A test whose asserts pass still fails here if some query along the way broke.
        Assert.DoesNotContain(Ui.Messages, Function(m) m.Contains("Checking your internet connection"))
    End Sub

    Private Shared Function Count(sql As String, ParamArray values() As Object) As Integer
        ' Each value fills @p0, @p1 and so on, in order, and the single scalar result is converted
        ' with CInt.
        Return CInt(Db.Scalar(sql, values))
    End Function

    <Fact>
    Public Sub Units_list_search_clear_and_a_selected_unit_shows_owner_and_present_tenant()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Account("No")
                   Owner(kb, 2, "200000001", "SANTOS", "Present Owner", Now.AddDays(-3))
                   Tenant(kb, 2, "300000001", "REYES", "Past Tenant", Now.AddDays(-2))
                   Tenant(kb, 2, "300000002", "CRUZ", "Present Tenant", Now.AddDays(-1))
                   Dim f = Open()
                   ' This is the unfiltered row count for this account: the search below must cut
                   ' it to one and Clear must restore it.
                   Assert.Equal(3, f.DataGridView_All.Rows.Count)

                   f.CheckBox_Search_All_byLastName.Checked = True
                   ' "SAN" with the last-name box checked matches only SANTOS.
                   f.TextBox_Search_All.Text = "SAN"
                   f.Button_Search_All.PerformClick()
                   Assert.Equal(1, f.DataGridView_All.Rows.Count)
                   f.Button_Clear_Search_All.PerformClick()
                   Assert.Equal(3, f.DataGridView_All.Rows.Count)

                   ' Unit 2 has a past tenant (REYES) and a present tenant (CRUZ). Selecting the
                   ' unit must fill the owner fields and show only the present tenant.
                   Click(f.DataGridView_All, RowOf(f.DataGridView_All, "Unit_Number", "2"))
                   Assert.Equal("200000001", f.Textbox_Account_Number.Text)
                   Assert.Equal("SANTOS", f.Textbox_Last_Name.Text)
                   Assert.True(f.GroupBox_Tenant.Visible)
                   Assert.Equal("CRUZ", f.TextBox_TLN.Text)
                   ' Not a single message box may appear while listing, searching and selecting.
                   Assert.Empty(Ui.Messages)
                   NoErrors()
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Add_owner_saves_a_present_owner_with_officer_start_month()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Account("Yes")
                   Dim f = Open()
                   ' Unit 1 has only its placeholder row here, so the new owner is added to an
                   ' empty unit.
                   Click(f.DataGridView_All, RowOf(f.DataGridView_All, "Unit_Number", "1"))
                   f.add_new_owner.PerformClick()
                   Assert.True(f.Button_Add_Owner.Visible)
                   Dim acct = f.Textbox_Account_Number.Text
                   ' The form fills in a nine-character account number itself. The test keeps it
                   ' to find the saved row.
                   Assert.Equal(9, acct.Length)
                   FillOwner(f, "GARCIA")
                   f.Button_Add_Owner.PerformClick()

                   Dim row = Db.Table("select * from unittb where KB_ID=@p0 and Unit_Number=1", kb)
                   ' Exactly one row is left for unit 1, so the save did not leave the placeholder
                   ' row beside the new owner.
                   Assert.Equal(1, row.Rows.Count)
                   Assert.Equal(acct, row.Rows(0)("Account_Number"))
                   Assert.Equal("Present Owner", row.Rows(0)("Status"))
                   Assert.Equal("Yes", row.Rows(0)("Officer"))
                   ' With OMI on and Officer set to "Yes" in FillOwner, the officer's start month
                   ' is recorded as this month's first day.
                   Assert.Equal(FirstDayOfMonth(Now), CDate(Db.Scalar("select Previous_Month_Year_OMI from previoustb where KB_ID=@p0 and Account_Number=@p1", kb, acct)))
                   Assert.Contains("Owner information of Unit Number 1 has been updated successfully.", Ui.Messages)
                   ' Exactly one log entry mentions the new account number.
                   Assert.Equal(1, Count("select count(*) from logtb where KB_ID=@p0 and Log like @p1", kb, "%" & acct & "%"))
                   NoErrors()
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Edit_owner_with_OMI_on_makes_an_officer_and_an_incentive_row()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Account("Yes")
                   Owner(kb, 1, "100000001", "SANTOS", "Present Owner", Now.AddDays(-3))
                   Dim f = Open()
                   Click(f.DataGridView_All, RowOf(f.DataGridView_All, "Account_Number", "100000001"))
                   f.edit_owner.PerformClick()
                   Assert.Equal("SANTOS", f.Textbox_Last_Name.Text)
                   ' An area that is no number is asked for again.
                   f.TextBox_Area.Text = "."
                   ' The area "." must be refused before anything is written; the valid retry
                   ' follows.
                   f.Button_Update_Owner.PerformClick()
                   Assert.Contains("Please fill in Unit Area in square meter.", Ui.Messages)
                   f.TextBox_Area.Text = "50"
                   f.Textbox_Mobile.Text = "09170000009"
                   f.Button_Update_Owner.PerformClick()
                   ' An edit that leaves a non-officer as he was gives no incentive.
                   Assert.Equal("09170000009", Db.Scalar("select Mobile_Phone from unittb where KB_ID=@p0 and Account_Number='100000001'", kb))
                   ' No billtb row exists after the first update, because Officer stayed
                   ' unchanged.
                   Assert.Equal(0, Count("select count(*) from billtb where KB_ID=@p0", kb))

                   ' The row is selected again so that edit_owner reloads the fields saved by the
                   ' first update.
                   Click(f.DataGridView_All, RowOf(f.DataGridView_All, "Account_Number", "100000001"))
                   f.edit_owner.PerformClick()
                   f.Textbox_Last_Name.Text = "SANTOS CRUZ"
                   ' Turning an owner into an officer while OMI is "Yes" is what creates the
                   ' incentive row checked below.
                   f.ComboBox_Officer.SelectedItem = "Yes"
                   f.Button_Update_Owner.PerformClick()

                   Assert.Equal("SANTOS CRUZ", Db.Scalar("select Last_Name from unittb where KB_ID=@p0 and Account_Number='100000001'", kb))
                   Assert.Equal("Yes", Db.Scalar("select Officer from unittb where KB_ID=@p0 and Account_Number='100000001'", kb))
                   Dim bill = Db.Table("select * from billtb where KB_ID=@p0 and Account_Number='100000001'", kb)
                   Assert.Equal(1, bill.Rows.Count)
                   Assert.Equal("Officer Monthly Incentive", bill.Rows(0)("Transaction_Type"))
                   Assert.Equal("Unused", bill.Rows(0)("Bill_Status"))
                   ' This is the Officer_Monthly_Incentive of 500 set in Account, stored as an
                   ' "Unused" credit rather than a bill.
                   Assert.Equal(500D, CDec(bill.Rows(0)("Amount")))
                   Assert.Equal(FirstDayOfMonth(Now), CDate(Db.Scalar("select Previous_Month_Year_OMI from previoustb where KB_ID=@p0 and Account_Number='100000001'", kb)))
                   Assert.Contains("Owner information of Unit Number 1 has been updated successfully.", Ui.Messages)
                   NoErrors()
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Add_tenant_saves_a_present_tenant_and_makes_the_older_one_past()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Account("No")
                   Owner(kb, 1, "100000001", "SANTOS", "Present Owner", Now.AddDays(-3))
                   Tenant(kb, 1, "300000001", "REYES", "Present Tenant", Now.AddDays(-2))
                   ' An earlier tenant of the same name, who is back.
                   Db.Exec("insert into tenanttb (KB_ID,Unit_Number,Tenant_Account_Number,First_Name,Last_Name,Status,Tenant_Date_Started) values (@p0,1,'300000000','PEDRO','LIM','Past Tenant',@p1)", kb, Now.AddDays(-5))
                   Dim f = Open()
                   Click(f.DataGridView_All, RowOf(f.DataGridView_All, "Account_Number", "100000001"))
                   f.add_new_tenant.PerformClick()
                   Assert.True(f.Button_Add_Tenant.Visible)
                   ' The generated tenant number is read before saving. The lookup below throws on
                   ' Rows(0) unless a row with that number was saved, rather than the returning
                   ' tenant's old 300000000.
                   Dim tan = f.TextBox_TAN.Text
                   f.TextBox_TFN.Text = "PEDRO"
                   f.TextBox_TLN.Text = "LIM"
                   f.TextBox_TEA.Text = "pedro@hoa.test"
                   f.TextBox_TMN.Text = "09190000001"
                   f.Button_Add_Tenant.PerformClick()

                   Dim t = Db.Table("select Status,New_Tenant_Fee,Last_Name from tenanttb where KB_ID=@p0 and Tenant_Account_Number=@p1", kb, tan)
                   Assert.Equal("Present Tenant", t.Rows(0)("Status"))
                   Assert.Equal("Not Yet Billed", t.Rows(0)("New_Tenant_Fee"))
                   ' Adding a tenant turns the unit's previous present tenant into a past tenant.
                   Assert.Equal("Past Tenant", Db.Scalar("select Status from tenanttb where KB_ID=@p0 and Tenant_Account_Number='300000001'", kb))
                   Assert.Contains("Tenant information of Unit Number 1 has been updated successfully.", Ui.Messages)
                   NoErrors()
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Tenants_of_a_unit_are_listed_searched_and_edited()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Account("No")
                   Owner(kb, 1, "100000001", "SANTOS", "Present Owner", Now.AddDays(-3))
                   Tenant(kb, 1, "300000001", "REYES", "Past Tenant", Now.AddDays(-2))
                   Tenant(kb, 1, "300000002", "CRUZ", "Present Tenant", Now.AddDays(-1))
                   ' A REYES in unit 2 must stay out of unit 1's list, out of the search, and out
                   ' of the edit.
                   Tenant(kb, 2, "300000003", "REYES", "Present Tenant", Now.AddDays(-1))
                   Dim f = Open()
                   Click(f.DataGridView_All, RowOf(f.DataGridView_All, "Account_Number", "100000001"))
                   f.view_all_tenants.PerformClick()
                   Assert.True(f.GroupBox_All_Tenant.Visible)
                   Assert.Equal(2, f.DataGridView_Tenant.Rows.Count)

                   f.TextBox_Search_Tenant.Text = "REY"
                   f.Button_Search_Tenant.PerformClick()
                   Assert.Equal(1, f.DataGridView_Tenant.Rows.Count)
                   ' Row 0 is the only row after the search, so the right-click picks REYES of
                   ' unit 1.
                   RightClick(f.DataGridView_Tenant, 0)
                   f.edit_tenant.PerformClick()
                   Assert.Equal("REYES", f.TextBox_TLN.Text)
                   f.TextBox_TMN.Text = "09189999999"
                   f.Button_Update_Tenant.PerformClick()

                   ' The edit reaches only 300000001. CRUZ in the same unit and REYES in unit 2
                   ' keep the mobile number set by Tenant.
                   Assert.Equal("09189999999", Db.Scalar("select Mobile_Phone from tenanttb where KB_ID=@p0 and Tenant_Account_Number='300000001'", kb))
                   Assert.Equal("09181234567", Db.Scalar("select Mobile_Phone from tenanttb where KB_ID=@p0 and Tenant_Account_Number='300000002'", kb))
                   ' A namesake in another unit is left alone.
                   Assert.Equal("09181234567", Db.Scalar("select Mobile_Phone from tenanttb where KB_ID=@p0 and Tenant_Account_Number='300000003'", kb))
                   Assert.Contains("Tenant information of Unit Number 1 has been updated successfully.", Ui.Messages)
                   ' After the update the list shows both of unit 1's tenants again, not just the
                   ' filtered one.
                   Assert.Equal(2, f.DataGridView_Tenant.Rows.Count)
                   NoErrors()
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Owners_of_a_unit_are_listed_and_searched()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Account("No")
                   Owner(kb, 1, "100000001", "SANTOS", "Past Owner", Now.AddDays(-9))
                   Owner(kb, 1, "100000002", "GARCIA", "Present Owner", Now.AddDays(-3))
                   Dim f = Open()
                   Click(f.DataGridView_All, RowOf(f.DataGridView_All, "Account_Number", "100000002"))
                   f.view_all_owners.PerformClick()
                   Assert.True(f.GroupBox_All_Owner.Visible)
                   ' Both the past owner and the present owner of unit 1 are listed.
                   Assert.Equal(2, f.DataGridView_Owner.Rows.Count)

                   f.TextBox_Search_Owner.Text = "SAN"
                   f.Button_Search_Owner.PerformClick()
                   Assert.Equal(1, f.DataGridView_Owner.Rows.Count)
                   ' The search result is the past owner, so owner search also looks at past
                   ' accounts.
                   Assert.Equal("100000001", f.DataGridView_Owner.Rows(0).Cells("Account_Number").Value)
                   f.Button_Clear_Search_Owner.PerformClick()
                   Assert.Equal(2, f.DataGridView_Owner.Rows.Count)
                   NoErrors()
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Past_tenant_and_past_owner_are_deleted_through_the_password_dialogs()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Account("No")
                   Owner(kb, 1, "100000001", "SANTOS", "Past Owner", Now.AddDays(-9))
                   Owner(kb, 1, "100000002", "GARCIA", "Present Owner", Now.AddDays(-3))
                   Tenant(kb, 1, "300000001", "REYES", "Past Tenant", Now.AddDays(-2))
                   Tenant(kb, 1, "300000002", "CRUZ", "Present Tenant", Now.AddDays(-1))
                   ' The handlers are registered before any click because the dialogs open modally
                   ' inside delete_tenant's click. Ui's timer finds each dialog, and the handler
                   ' types the password and presses OK while the click is still waiting.
                   Ui.OnShown(Of LoginFormTenantDelete)(Sub(d)
                                                            d.PasswordTextbox.Text = "123456"
                                                            d.OK.PerformClick()
                                                        End Sub)
                   Ui.OnShown(Of LoginFormHomeownerDelete)(Sub(d)
                                                               d.PasswordTextBox.Text = "123456"
                                                               d.OK.PerformClick()
                                                           End Sub)
                   Dim f = Open()
                   ' The present owner's row is selected so that the tenant and owner lists below
                   ' belong to unit 1.
                   Click(f.DataGridView_All, RowOf(f.DataGridView_All, "Account_Number", "100000002"))
                   f.view_all_tenants.PerformClick()
                   RightClick(f.DataGridView_Tenant, RowOf(f.DataGridView_Tenant, "Tenant_Account_Number", "300000001"))
                   f.delete_tenant.PerformClick()
                   Assert.Equal(0, Count("select count(*) from tenanttb where KB_ID=@p0 and Tenant_Account_Number='300000001'", kb))
                   ' The tenant list refreshes at once, leaving CRUZ.
                   Assert.Equal(1, f.DataGridView_Tenant.Rows.Count)

                   f.view_all_owners.PerformClick()
                   RightClick(f.DataGridView_Owner, RowOf(f.DataGridView_Owner, "Account_Number", "100000001"))
                   f.delete_owner_account.PerformClick()
                   Assert.Equal(0, Count("select count(*) from unittb where KB_ID=@p0 and Account_Number='100000001'", kb))
                   ' Deleting an owner also removes that account's previoustb row made by Owner.
                   Assert.Equal(0, Count("select count(*) from previoustb where KB_ID=@p0 and Account_Number='100000001'", kb))
                   Assert.Equal(1, f.DataGridView_Owner.Rows.Count)
                   Assert.Contains("Account number 100000001 of Unit No. 1 records has been deleted successfully.", Ui.Messages)
                   NoErrors()
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Unit_transaction_lists_searches_includes_past_owners_and_opens_payment_billing_and_soa_for_the_row()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Account("No")
                   Owner(kb, 1, "100000001", "SANTOS", "Past Owner", Now.AddDays(-9))
                   Owner(kb, 1, "100000002", "GARCIA", "Present Owner", Now.AddDays(-3))
                   Owner(kb, 2, "200000001", "REYES", "Present Owner", Now.AddDays(-3))
                   ' An unpaid Monthly Dues bill for the present owner of unit 1 is in place
                   ' before the transaction form loads.
                   Db.Exec("insert into billtb (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Reference_Number,Transaction_Date,Transaction_Type,For_Month_Year,Amount,Bill_Status) values (@p0,1,'100000002','JUAN','GARCIA','900000001',@p1,'Monthly Dues',@p2,100,'Unpaid')", kb, Today, FirstDayOfMonth(Now))
                   ' Clearing the default instance lets the next line create a new unittransaction
                   ' form.
                   My.Forms.unittransaction = Nothing
                   Dim u = unittransaction
                   u.Show()
                   Dim grid = u.DataGridView_Unit_Transaction
                   ' Without past owners only the two present owners are listed. Ticking the box
                   ' reloads the grid with SANTOS as a third row.
                   Assert.Equal(2, grid.Rows.Count)
                   u.CheckBox_Include_Past_Owner.Checked = True
                   Assert.Equal(3, grid.Rows.Count)
                   u.TextBoxSearch.Text = "SAN"
                   u.Button_Search.PerformClick()
                   Assert.Equal(1, grid.Rows.Count)
                   Assert.Equal("100000001", grid.Rows(0).Cells("Account_Number").Value)
                   u.Button_Clear.PerformClick()
                   ' Clear with past owners on also lists units that have no owner yet.
                   Assert.Equal(3, grid.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Convert.ToString(r.Cells("Account_Number").Value) <> ""))

                   RightClick(grid, RowOf(grid, "Account_Number", "100000002"))
                   ' Each target form's default instance is cleared before its menu click, so the
                   ' form that opens is new and its labels come from the right-clicked row.
                   My.Forms.Payment = Nothing
                   u.PaymentToolStripMenuItem.PerformClick()
                   OpenedFor(Payment, Payment.Label_Unit_Number.Text, Payment.Textbox_Account_Number.Text)
                   My.Forms.Billing = Nothing
                   u.BillingToolStripMenuItem.PerformClick()
                   OpenedFor(Billing, Billing.Label_Unit_Number.Text, Billing.Textbox_Account_Number.Text)
                   My.Forms.SOA = Nothing
                   u.SOAToolStripMenuItem.PerformClick()
                   OpenedFor(SOA, SOA.Label_Unit_Number.Text, SOA.Textbox_Account_Number.Text)
                   NoErrors()
                   u.Close()
               End Sub)
    End Sub

    ' The right-clicked row (unit 1, account 100000002) reached the opened form.
    Private Shared Sub OpenedFor(f As Form, unit As String, acct As String)
        ' f.Name in the assert message tells which of Payment, Billing or SOA failed to open.
        ' Closing the form leaves the next menu item to open its own.
        Assert.True(f.Visible, f.Name)
        Assert.Equal("1", unit)
        Assert.Equal("100000002", acct)
        f.Close()
    End Sub

    ' Rules -----------------------------------------------------------------------------------

    <Fact>
    Public Sub Owner_with_a_required_field_missing_is_not_saved()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Account("No")
                   Dim f = Open()
                   Click(f.DataGridView_All, RowOf(f.DataGridView_All, "Unit_Number", "1"))
                   f.add_new_owner.PerformClick()
                   ' Only the last name is left empty; every other field comes from FillOwner.
                   FillOwner(f, "")
                   f.Button_Add_Owner.PerformClick()
                   Assert.Contains("Please fill in Last Name.", Ui.Messages)
                   f.Textbox_Last_Name.Text = "GARCIA"
                   ' After the last name is given, a non-numeric area must still stop the save.
                   f.TextBox_Area.Text = "."
                   f.Button_Add_Owner.PerformClick()
                   Assert.Contains("Please fill in Unit Area in square meter.", Ui.Messages)
                   ' Neither refused attempt wrote a unit row that has an account number.
                   Assert.Equal(0, Count("select count(*) from unittb where KB_ID=@p0 and Account_Number is not null", kb))
                   NoErrors()
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_new_owner_makes_the_older_owner_past_owner()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Account("No")
                   Owner(kb, 1, "100000001", "SANTOS", "Present Owner", Now.AddDays(-3))
                   Dim f = Open()
                   Click(f.DataGridView_All, RowOf(f.DataGridView_All, "Account_Number", "100000001"))
                   f.add_new_owner.PerformClick()
                   Dim acct = f.Textbox_Account_Number.Text
                   FillOwner(f, "GARCIA")
                   f.Button_Add_Owner.PerformClick()
                   ' The replaced owner keeps his row but becomes "Past Owner" with Active "No".
                   Assert.Equal("Past Owner", Db.Scalar("select Status from unittb where KB_ID=@p0 and Account_Number='100000001'", kb))
                   Assert.Equal("No", Db.Scalar("select Active from unittb where KB_ID=@p0 and Account_Number='100000001'", kb))
                   Assert.Equal("Present Owner", Db.Scalar("select Status from unittb where KB_ID=@p0 and Account_Number=@p1", kb, acct))
                   ' The first unit 1 row in the main grid must now carry the new account.
                   Assert.Equal(acct, f.DataGridView_All.Rows(RowOf(f.DataGridView_All, "Unit_Number", "1")).Cells("Account_Number").Value)
                   NoErrors()
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Deleting_a_present_owner_or_a_billed_tenant_is_refused()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Account("No")
                   Owner(kb, 1, "100000002", "GARCIA", "Present Owner", Now.AddDays(-3))
                   ' The "Billed" fee on the past tenant is what makes his delete refused, even
                   ' though he is a past tenant.
                   Tenant(kb, 1, "300000001", "REYES", "Past Tenant", Now.AddDays(-2), "Billed")
                   Tenant(kb, 1, "300000002", "CRUZ", "Present Tenant", Now.AddDays(-1))
                   Dim shown = 0
                   ' The counter shows whether either password dialog opened. Cancel is pressed so
                   ' that a dialog which does open still lets the test finish.
                   Ui.OnShown(Of LoginFormTenantDelete)(Sub(d)
                                                            shown += 1
                                                            d.Cancel.PerformClick()
                                                        End Sub)
                   Ui.OnShown(Of LoginFormHomeownerDelete)(Sub(d)
                                                               shown += 1
                                                               d.Cancel.PerformClick()
                                                           End Sub)
                   Dim f = Open()
                   Click(f.DataGridView_All, RowOf(f.DataGridView_All, "Account_Number", "100000002"))
                   f.view_all_tenants.PerformClick()
                   RightClick(f.DataGridView_Tenant, RowOf(f.DataGridView_Tenant, "Tenant_Account_Number", "300000001"))
                   f.delete_tenant.PerformClick()
                   f.view_all_owners.PerformClick()
                   RightClick(f.DataGridView_Owner, RowOf(f.DataGridView_Owner, "Account_Number", "100000002"))
                   f.delete_owner_account.PerformClick()

                   ' Zero means both refusals happened before any password was asked for.
                   Assert.Equal(0, shown)
                   Assert.Contains(Ui.Messages, Function(m) m.Contains("has been billed already with New Tenant Fee"))
                   Assert.Contains(Ui.Messages, Function(m) m.Contains("Present Owner accounts can not be deleted"))
                   ' Both tenants and the present owner are still stored.
                   Assert.Equal(2, Count("select count(*) from tenanttb where KB_ID=@p0 and Unit_Number=1", kb))
                   Assert.Equal(1, Count("select count(*) from unittb where KB_ID=@p0 and Account_Number='100000002'", kb))
                   NoErrors()
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_wrong_password_in_the_delete_dialogs_keeps_the_row()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Account("No")
                   Owner(kb, 1, "100000001", "SANTOS", "Past Owner", Now.AddDays(-9))
                   Owner(kb, 1, "100000002", "GARCIA", "Present Owner", Now.AddDays(-3))
                   Tenant(kb, 1, "300000001", "REYES", "Past Tenant", Now.AddDays(-2))
                   Tenant(kb, 1, "300000002", "CRUZ", "Present Tenant", Now.AddDays(-1))
                   Ui.OnShown(Of LoginFormTenantDelete)(Sub(d)
                                                            ' OK with a wrong password is followed by Cancel, so
                                                            ' the dialog closes even if the refusal leaves it
                                                            ' open.
                                                            d.PasswordTextbox.Text = "999999"
                                                            d.OK.PerformClick()
                                                            d.Cancel.PerformClick()
                                                        End Sub)
                   Ui.OnShown(Of LoginFormHomeownerDelete)(Sub(d)
                                                               d.PasswordTextBox.Text = "999999"
                                                               d.OK.PerformClick()
                                                               d.Cancel.PerformClick()
                                                           End Sub)
                   Dim f = Open()
                   Click(f.DataGridView_All, RowOf(f.DataGridView_All, "Account_Number", "100000002"))
                   f.view_all_tenants.PerformClick()
                   RightClick(f.DataGridView_Tenant, RowOf(f.DataGridView_Tenant, "Tenant_Account_Number", "300000001"))
                   f.delete_tenant.PerformClick()
                   f.view_all_owners.PerformClick()
                   RightClick(f.DataGridView_Owner, RowOf(f.DataGridView_Owner, "Account_Number", "100000001"))
                   f.delete_owner_account.PerformClick()

                   ' "Wrong Password!" must appear exactly twice, once from each dialog.
                   Assert.Equal(2, Ui.Messages.Where(Function(m) m = "Wrong Password!").Count())
                   Assert.Equal(1, Count("select count(*) from tenanttb where KB_ID=@p0 and Tenant_Account_Number='300000001'", kb))
                   ' Both rows survive the wrong passwords.
                   Assert.Equal(1, Count("select count(*) from unittb where KB_ID=@p0 and Account_Number='100000001'", kb))
                   NoErrors()
                   f.Close()
               End Sub)
    End Sub
End Class
