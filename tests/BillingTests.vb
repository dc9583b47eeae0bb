''' <summary>
''' Test data for Billing and Payment: an owner on unit 1 written as Unit_management's add-owner
''' writes it (unittb and previoustb rows), and the bill settings Preferences writes to admintb.
''' </summary>
Public Module BillingData
    Public Const OwnerUnit As String = "1"
    Public Const OwnerFirst As String = "JUAN"
    Public Const OwnerLast As String = "DELA CRUZ"

    ''' <summary>Makes an account with an owner on unit 1 and returns the owner's account number.</summary>
    Public Function NewOwner(Optional active As String = "Yes") As String
        ' Db.NewAccount returns the account key as "T", nine digits and "B" and points
        ' My.Settings.KB_ID at it; Substring(1, 9) keeps only the digits, so "T123456789B" gives
        ' the account number "123456789".
        Dim kb = Db.NewAccount("ACTIVE")
        Dim acct = kb.Substring(1, 9)
        Dim month = FirstDayOfMonth(Now).ToString("yyyy-MM-dd")
        ' Bill settings the tests' expected amounts are worked from. The water rate is 25 with a
        ' 200 minimum, electricity is 10 with a 300 minimum, and the water connection fee is 1500.
        Db.Exec("update admintb set OMI='No',Water_Bill='Yes',Water_Rate=25,Water_Minimum=200,Water_Connection_Fee=1500,Electricity_Bill='Yes',Electricity_Rate=10,Electricity_Minimum=300,Electricity_Connection_Fee=2500,Monthly_Dues_Bill='Yes',Monthly_Dues=500,Monthly_Dues_Fixed_Amount='Yes',Membership_Bill='Yes',Membership_Fee=1000,Membership_Fixed_Amount='Yes',New_Tenant_Bill='Yes',New_Tenant_Fee=700,New_Tenant_Fixed_Amount='Yes',Parking_Bill='Yes',Parking_Fee_Per_Vehicle=150,Other_Bill='Yes' where KB_ID=@p0", kb)
        ' NewAccount left a bare unit 1 row with no account number; it is removed so the owner row
        ' inserted next is the only unit 1 row for this account.
        Db.Exec("delete from unittb where KB_ID=@p0 and Unit_Number=@p1 and Account_Number is null", kb, OwnerUnit)
        ' The initial readings of 120 and 1000 match the previous readings written to previoustb
        ' below. Active comes from the caller, so passing "No" makes an inactive owner.
        Db.Exec("insert into unittb (KB_ID,Unit_Number,Unit_Location,Account_Number,First_Name,Last_Name,Email_Address,Mobile_Phone,Unit_Area,Status,Owner_Date_Started,Initial_Water_Meter_Reading,Initial_Electricity_Meter_Reading,Vehicles,Bill_Monthly_Dues,Officer,Active,Membership_Fee) values (@p0,@p1,'BLK 1',@p2,@p3,@p4,'juan@hoa.test','09170000000',100,'Present Owner',Now(),120,1000,0,'Yes','No',@p5,'Not Yet Billed')",
                kb, OwnerUnit, acct, OwnerFirst, OwnerLast, active)
        ' previoustb holds the readings the Billing form shows as previous, and the posting tests
        ' expect it to move forward after a bill. Every month column but OMI gets the current
        ' month stamp.
        Db.Exec("insert into previoustb (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Water_Previous_Meter_Reading,Electricity_Previous_Meter_Reading,Previous_Month_Year_Water,Previous_Month_Year_Electricity,Previous_Month_Year_MD,Previous_Month_Year_PF,Previous_Month_Year_OMI) values (@p0,@p1,@p2,@p3,@p4,120,1000,@p5,@p5,@p5,@p5,null)",
                kb, OwnerUnit, acct, OwnerFirst, OwnerLast, month)
        Return acct
    End Function

    ''' <summary>A bill row as Billing posts it (Unpaid unless another status is given).</summary>
    Public Sub NewBill(acct As String, trn As String, type As String, amount As Decimal, Optional status As String = "Unpaid")
        ' The row goes under My.Settings.KB_ID, so NewOwner must run first to point it at the
        ' account that owns acct. For_Month_Year is the current month stamp, which is why a
        ' current-month Water bill here makes that month count as already billed.
        Db.Exec("insert into billtb (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,For_Month_Year,Transaction_Type,Bill_Status) values (@p0,@p1,@p2,@p3,@p4,CURDATE(),@p5,@p6,@p7,@p8,@p9)",
                My.Settings.KB_ID, OwnerUnit, acct, OwnerFirst, OwnerLast, amount, trn, FirstDayOfMonth(Now).ToString("yyyy-MM-dd"), type, status)
    End Sub

    ''' <summary>Opens Billing for the owner, as unittransaction's Billing menu does.</summary>
    Public Sub OpenBilling(acct As String)
        ' Setting the default instance to Nothing makes the next reference build a fresh Billing
        ' form. The fields are filled before Show, so the form's load sees this owner.
        My.Forms.Billing = Nothing
        Billing.Label_Unit_Number.Text = OwnerUnit
        Billing.Textbox_Account_Number.Text = acct
        Billing.Textbox_First_Name.Text = OwnerFirst
        Billing.Textbox_Last_Name.Text = OwnerLast
        Billing.Show()
    End Sub
End Module

Public Class BillingTests
    ''' <summary>
    ''' The default "%" makes the LIKE match every transaction type. Ordering by For_Month_Year puts
    ''' earlier months first, which the two-row water assertions depend on.
    ''' </summary>
    Private Shared Function Bills(acct As String, Optional type As String = "%") As DataTable
        Return Db.Table("select * from billtb where KB_ID=@p0 and Account_Number=@p1 and Transaction_Type like @p2 order by For_Month_Year", My.Settings.KB_ID, acct, type)
    End Function

    ''' <summary>A right-click on a row of the bill list, as the grid raises it.</summary>
    Private Shared Sub RightClickRow(trn As String)
        Dim grid = Billing.DataGridView_Billing
        ' First throws if no row carries this reference number, so the bill must already be in the
        ' grid.
        Dim row = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("Transaction_Reference_Number").Value) = trn)
        ' The arguments are column 0 of the found row with the right mouse button, so the grid's
        ' context menu logic sees a right-click on that bill.
        Dim args As New DataGridViewCellMouseEventArgs(0, row.Index, 1, 1, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
        ' OnCellMouseDown is protected, so it is called through reflection; that raises
        ' CellMouseDown on the form's handlers just as a real click would.
        GetType(DataGridView).GetMethod("OnCellMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, New Object() {args})
    End Sub

    <Fact>
    Public Sub Billing_posts_a_bill_searches_clears_and_shows_date_and_number()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim acct = BillingData.NewOwner()
                   BillingData.NewBill(acct, "111000111", "Others bill", 50D)
                   BillingData.OpenBilling(acct)
                   ' The form fills a new nine-digit reference number as soon as it opens.
                   Assert.Matches("^\d{9}$", Billing.Textbox_Transaction_Reference_Number.Text)
                   ' The date box may be filled later than the other fields, so the test polls for
                   ' it for up to 5 instead of reading it at once.
                   Assert.True(Ui.WaitFor(Function() Billing.Textbox_Transaction_Date.Text <> "", 5))
                   Billing.RadioButton_Water_Connection_Fee.Checked = True
                   ' Checking the radio button alone fills the amount from admintb's
                   ' Water_Connection_Fee of 1500.
                   Assert.Equal(1500D, CDec(Billing.Textbox_Amount.Text))
                   Dim trn = Billing.Textbox_Transaction_Reference_Number.Text
                   Billing.Button_Bill_Manual.PerformClick()
                   Assert.Equal(1500D, CDec(Bills(acct, "Water Connection Fee bill").Rows(0)("Amount")))
                   ' Two rows: the Others bill seeded above plus the connection fee bill just
                   ' posted.
                   Assert.Equal(2, Billing.DataGridView_Billing.Rows.Count)
                   ' Searching by the first four digits of the new reference number narrows the
                   ' grid to that one bill.
                   Billing.TextBoxSearch.Text = trn.Substring(0, 4)
                   Billing.Button_Search.PerformClick()
                   Assert.Equal(1, Billing.DataGridView_Billing.Rows.Count)
                   Billing.Button_Clear.PerformClick()
                   Assert.Equal(2, Billing.DataGridView_Billing.Rows.Count)
                   Billing.RadioButton_Electricity_Connection_Fee.Checked = True
                   ' Cancel must undo the pending choice, clearing the radio button and hiding the
                   ' amount box.
                   Billing.Button_Cancel.PerformClick()
                   Assert.False(Billing.RadioButton_Electricity_Connection_Fee.Checked)
                   Assert.False(Billing.GroupBox_Amount.Visible)
                   Billing.Close()
                   ' Over the whole run, no message the form raised mentions an internet
                   ' connection.
                   Assert.DoesNotContain(Ui.Messages, Function(m) m.Contains("internet connection"))
               End Sub)
    End Sub

    <Fact>
    Public Sub Water_bill_is_consumption_times_rate_or_the_minimum_and_keeps_the_readings()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim acct = BillingData.NewOwner()
                   BillingData.OpenBilling(acct)
                   Billing.RadioButton_Water.Checked = True
                   ' The previous reading comes from previoustb, where NewOwner wrote 120.
                   Assert.Equal("120", Billing.TextBox_Previous_Water_Reading.Text)
                   Billing.TextBox_Present_Water_Reading.Text = "125"
                   Billing.Button_Compute_Water.PerformClick()
                   ' Consumption is 125 - 120 = 5 and 5 × 25 = 125, which is below the 200
                   ' minimum, so the bill is 200.
                   Assert.Equal(200D, CDec(Billing.Textbox_Amount.Text))
                   Dim trn = Billing.Textbox_Transaction_Reference_Number.Text
                   Billing.Button_Bill_Manual.PerformClick()
                   ' Posting must write exactly one log row starting "TRN <number> Water bill".
                   Assert.Equal(1, Db.Table("select * from logtb where KB_ID=@p0 and Log like @p1", My.Settings.KB_ID, "TRN " & trn & " Water bill%").Rows.Count)

                   ' Re-checking the radio button reloads the readings, so the previous reading
                   ' now shows the 125 just billed and the billing month moves on to next month.
                   Billing.RadioButton_Water.Checked = True
                   Assert.Equal("125", Billing.TextBox_Previous_Water_Reading.Text)
                   Assert.Equal(Now.AddMonths(1).ToString("yyyy-MM"), Billing.DateTimePicker_Manual_Water.Value.ToString("yyyy-MM"))
                   Billing.TextBox_Present_Water_Reading.Text = "140"
                   Billing.Button_Compute_Water.PerformClick()
                   ' The second consumption is 140 - 125 = 15 and 15 × 25 = 375, which is above
                   ' the minimum, so the rate applies.
                   Assert.Equal(375D, CDec(Billing.Textbox_Amount.Text))
                   Billing.Button_Bill_Manual.PerformClick()
                   Dim rows = Bills(acct, "Water bill")
                   Assert.Equal({200D, 375D}, rows.AsEnumerable().Select(Function(r) CDec(r("Amount"))).ToArray())
                   ' Each bill row keeps the readings it was computed from, oldest month first:
                   ' 120→125, then 125→140.
                   Assert.Equal({120L, 125L}, rows.AsEnumerable().Select(Function(r) CLng(r("Water_Previous_Meter_Reading"))).ToArray())
                   Assert.Equal({125L, 140L}, rows.AsEnumerable().Select(Function(r) CLng(r("Water_Present_Meter_Reading"))).ToArray())
                   Billing.Close()
                   Assert.DoesNotContain(Ui.Messages, Function(m) m.Contains("internet connection"))
               End Sub)
    End Sub

    <Fact>
    Public Sub Present_reading_below_the_previous_is_refused()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim acct = BillingData.NewOwner()
                   BillingData.OpenBilling(acct)
                   Billing.RadioButton_Water.Checked = True
                   ' Entering 119 is one below the stored previous reading of 120, so the compute
                   ' must refuse it.
                   Billing.TextBox_Present_Water_Reading.Text = "119"
                   Billing.Button_Compute_Water.PerformClick()
                   Assert.Contains("Enter Present Water Meter Reading higher than Or equal To 120", Ui.Messages)
                   Assert.False(Billing.GroupBox_Amount.Visible)
                   ' Bills(acct) with its default "%" shows that no bill of any type was posted.
                   Assert.Equal(0, Bills(acct).Rows.Count)
                   Billing.Close()
                   Assert.DoesNotContain(Ui.Messages, Function(m) m.Contains("internet connection"))
               End Sub)
    End Sub

    <Fact>
    Public Sub Electricity_bill_from_readings_posts_a_bill_with_the_readings()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim acct = BillingData.NewOwner()
                   BillingData.OpenBilling(acct)
                   Billing.RadioButton_Electricity.Checked = True
                   Assert.Equal("1000", Billing.TextBox_Previous_Electricity_Reading.Text)
                   Billing.TextBox_Present_Electricity_Reading.Text = "1045"
                   Billing.Button_Compute_Electricity.PerformClick()
                   ' Consumption is 1045 - 1000 = 45 and 45 × 10 = 450, which is above the 300
                   ' minimum.
                   Assert.Equal(450D, CDec(Billing.Textbox_Amount.Text))
                   Billing.Button_Bill_Manual.PerformClick()
                   Dim row = Bills(acct, "Electricity bill").Rows(0)
                   Assert.Equal(450D, CDec(row("Amount")))
                   Assert.Equal(1000L, CLng(row("Electricity_Previous_Meter_Reading")))
                   Assert.Equal(1045L, CLng(row("Electricity_Present_Meter_Reading")))
                   ' Posting also moves previoustb's electricity reading to the present reading,
                   ' so the next bill starts from 1045.
                   Assert.Equal(1045L, CLng(Db.Scalar("select Electricity_Previous_Meter_Reading from previoustb where KB_ID=@p0 and Account_Number=@p1", My.Settings.KB_ID, acct)))
                   Billing.Close()
                   Assert.DoesNotContain(Ui.Messages, Function(m) m.Contains("internet connection"))
               End Sub)
    End Sub

    <Fact>
    Public Sub Others_bill_needs_an_amount_before_Bill_enables()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim acct = BillingData.NewOwner()
                   BillingData.OpenBilling(acct)
                   Billing.RadioButton_Others.Checked = True
                   ' With no amount entered, the Bill button stays disabled for an Others bill.
                   Assert.False(Billing.Button_Bill_Manual.Enabled)
                   Billing.Textbox_Amount.Text = "75.50"
                   Assert.True(Billing.Button_Bill_Manual.Enabled)
                   ' With two decimals, a digit is still taken before the point but not after it.
                   For Each caret In {0, 5}
                       Dim key As New KeyPressEventArgs("1"c)
                       Billing.Textbox_Amount.SelectionStart = caret
                       ' OnKeyPress is protected and is invoked through reflection so the amount
                       ' box's KeyPress handler runs. Handled = True means the key was refused.
                       GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Billing.Textbox_Amount, {key})
                       ' "75.50" is five characters long: caret 0 is before the point and is
                       ' accepted, while caret 5 is after both decimals and is refused.
                       Assert.Equal(caret = 5, key.Handled)
                   Next
                   Billing.TextBox_Particulars.Text = "GATE KEY"
                   Billing.Button_Bill_Manual.PerformClick()
                   Dim row = Bills(acct, "Others bill").Rows(0)
                   Assert.Equal(75.5D, CDec(row("Amount")))
                   Assert.Equal("GATE KEY", row("Particulars"))
                   Billing.Close()
                   Assert.DoesNotContain(Ui.Messages, Function(m) m.Contains("internet connection"))
               End Sub)
    End Sub

    <Fact>
    Public Sub Deleting_a_bill_needs_the_admin_password()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim acct = BillingData.NewOwner()
                   BillingData.NewBill(acct, "222000222", "Others bill", 80D)
                   BillingData.OpenBilling(acct)
                   ' The lambda below captures this variable, so changing it later changes what
                   ' the next password prompt is answered with.
                   Dim password = "999"
                   Dim answer As Action(Of LoginFormBillingDelete) = Sub(f)
                                                                         f.PasswordTextBox.Text = password
                                                                         f.OK.PerformClick()
                                                                     End Sub
                   ' Each time a LoginFormBillingDelete is shown, it is filled with the current
                   ' password and OK is clicked on it.
                   Ui.OnShown(answer)
                   RightClickRow("222000222")
                   Billing.Menu_Strip_Delete.PerformClick()
                   ' An unpaid bill opens the delete group box instead of being refused.
                   Assert.True(Billing.GroupBox_Delete_Billing.Visible)
                   Billing.Button_Delete.PerformClick()
                   Assert.Contains("Wrong Password!", Ui.Messages)
                   ' The wrong password leaves the bill in place.
                   Assert.Equal(1, Bills(acct).Rows.Count)

                   ' "123456" is the admintb password Db.NewAccount writes.
                   password = "123456"
                   ' The default login form is cleared so that the next Delete shows a fresh
                   ' prompt and the answer handler runs again.
                   My.Forms.LoginFormBillingDelete = Nothing
                   Billing.Button_Delete.PerformClick()
                   Assert.Contains("Record deleted successfully.", Ui.Messages)
                   Assert.Equal(0, Bills(acct).Rows.Count)
                   ' A successful delete leaves one "TRN … Others bill deleted." log row.
                   Assert.Equal(1, Db.Table("select * from logtb where KB_ID=@p0 and Log like 'TRN 222000222 Others bill deleted.%'", My.Settings.KB_ID).Rows.Count)
                   Billing.Close()
                   Assert.DoesNotContain(Ui.Messages, Function(m) m.Contains("internet connection"))
               End Sub)
    End Sub

    <Fact>
    Public Sub Billing_refuses_an_inactive_unit_a_month_already_billed_and_deleting_a_paid_bill()
        Ui.Run(Sub()
                   Ui.Reset()
                   ' An owner whose Active is "No".
                   Dim acct = BillingData.NewOwner("No")
                   BillingData.OpenBilling(acct)
                   Billing.RadioButton_Water.Checked = True
                   Assert.Contains("This particular account is no longer active.", Ui.Messages)
                   ' Choosing Water for an inactive account shows the message and leaves the water
                   ' group disabled.
                   Assert.False(Billing.GroupBox_Water_Bill.Enabled)
                   Billing.Close()

                   ' NewAccount makes a second account and points KB_ID at it, so the paid bill
                   ' below and the Bills queries belong to it.
                   acct = BillingData.NewOwner()
                   BillingData.NewBill(acct, "333000333", "Water bill", 200D, "Paid")
                   BillingData.OpenBilling(acct)
                   Billing.RadioButton_Water.Checked = True
                   Billing.CheckBox_Edit_BM_Water.Checked = True
                   ' Any day inside the current month selects the month that the paid bill above
                   ' already covers.
                   Billing.DateTimePicker_Manual_Water.Value = FirstDayOfMonth(Now).AddDays(3)
                   Assert.Contains(Now.ToString("yyyy-MM") & " water bill is already billed.", Ui.Messages)
                   Assert.False(Billing.Button_Compute_Water.Visible)

                   RightClickRow("333000333")
                   Billing.Menu_Strip_Delete.PerformClick()
                   ' The expected text is matched exactly as the form shows it.
                   Assert.Contains("Paid bill can not de deleted.", Ui.Messages)
                   Assert.False(Billing.GroupBox_Delete_Billing.Visible)
                   Assert.Equal(1, Bills(acct).Rows.Count)
                   Billing.Close()
                   Assert.DoesNotContain(Ui.Messages, Function(m) m.Contains("internet connection"))
               End Sub)
    End Sub
End Class
