Imports System.Reflection

''' <summary>
''' Expenses, other income and the financial reports (jobs 27-30), run through the program's own
''' forms on an account of their own.
''' </summary>
Public Class LedgerTests
    ''' <summary>
    ''' First day of the current month, fixed once for the class. The expected month pointers and
    ''' picker dates below are built from it.
    ''' </summary>
    Private Shared ReadOnly ThisMonth As Date = New Date(Date.Today.Year, Date.Today.Month, 1)

    ''' <summary>A new account with the expense month pointers a first Preferences save leaves.</summary>
    Private Shared Function NewLedgerAccount() As String
        ' Sets all six expense month pointers to ThisMonth and turns the bill types on, so every
        ' test starts from the same pointers.
        Dim kb = Db.NewAccount("ACTIVE")
        Db.Exec("update admintb set Previous_Month_Year_Expense_Electricity=@p1,Previous_Month_Year_Expense_Water=@p1,Previous_Month_Year_Expense_Security=@p1,Previous_Month_Year_Expense_Communication=@p1,Previous_Month_Year_Expense_Internet=@p1,Previous_Month_Year_Expense_CableTV=@p1,Water_Bill='Yes',Electricity_Bill='Yes',Monthly_Dues_Bill='Yes',Other_Bill='Yes',OMI='Yes' where KB_ID=@p0", kb, ThisMonth)
        Return kb
    End Function

    ''' <summary>A billtb row shaped as Billing, Payment or the expense forms write it.</summary>
    Private Shared Sub Row(kb As String, type As String, trn As String, amount As Decimal, day As Date, Optional status As Object = Nothing, Optional paidOrUsed As Object = Nothing, Optional forMonth As Object = Nothing, Optional particulars As Object = Nothing)
        ' paidOrUsed becomes Transaction_Date_Paid only when status is "Paid", and
        ' Transaction_Date_Used only when it is "Used"; for any other status it is dropped.
        Dim paid = If(CStr(status) = "Paid", paidOrUsed, Nothing)
        Dim used = If(CStr(status) = "Used", paidOrUsed, Nothing)
        ' Omitted optional values go in as DBNull. A paid or used row gets a Payment_Reference
        ' naming TRN900000001. Unit 1, account 100000001 and Ana Cruz are fixed, and these are
        ' what the record details in the range test show.
        Db.Exec("insert into billtb (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Transaction_Type,Bill_Status,Transaction_Date_Paid,Transaction_Date_Used,For_Month_Year,Particulars,Payment_Reference) values (@p0,1,'100000001','Ana','Cruz',@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10)",
                kb, day, amount, trn, type, status, If(paid, DBNull.Value), If(used, DBNull.Value), If(forMonth, DBNull.Value), If(particulars, DBNull.Value),
                If(paid IsNot Nothing, "Paid under TRN900000001", If(used IsNot Nothing, "Used under TRN900000001", DBNull.Value)))
    End Sub

    ''' <summary>Right-clicks a grid row, as the user does before the Delete menu.</summary>
    Private Shared Sub RightClick(grid As DataGridView, rowIndex As Integer)
        ' A one-click right-button press at cell column 0 of the given row. The form's mouse-down
        ' handler sees this row, and the Delete menu item then acts on it.
        Raise(grid, "OnCellMouseDown", New DataGridViewCellMouseEventArgs(0, rowIndex, 1, 1, New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0)))
    End Sub

    ''' <summary>Raises a grid event (OnCellMouseDown, OnCellClick) as the user's click does.</summary>
    Private Shared Sub Raise(grid As DataGridView, method As String, args As EventArgs)
        ' OnCellMouseDown and OnCellClick are protected, so they are found by reflection and
        ' invoked on the grid. They raise the public events the form handles. A wrong name makes
        ' GetMethod return Nothing, and the call then throws.
        GetType(DataGridView).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {args})
    End Sub

    Private Shared Function RowOf(grid As DataGridView, trn As String) As Integer
        ' Finds a row by reference number rather than by position, so grid order does not matter;
        ' First throws if no row matches.
        Return grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("Transaction_Reference_Number").Value) = trn).Index
    End Function

    <Fact>
    Public Sub Expenses_records_monthly_and_free_text_searches_clears_and_deletes()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = NewLedgerAccount()
                   ' Disposes any earlier expenses form, so Show loads this account's rows and
                   ' pointers.
                   My.Forms.expenses = Nothing
                   expenses.Show()
                   ' With no water expense yet, the water picker opens at ThisMonth.
                   expenses.RadioButton_Monthly_Water.Checked = True
                   Assert.Equal(ThisMonth, expenses.DateTimePicker_Water.Value.Date)
                   expenses.Textbox_Amount.Text = "1500"
                   ' The form fills in a reference number itself. It is read before saving so the
                   ' stored row can be found later.
                   Dim monthly = expenses.Textbox_Transaction_Reference_Number.Text
                   expenses.Button_Expense.PerformClick()
                   Assert.Contains("New Monthly Bill Payment (Water) expenses record inserted successfully.", Ui.Messages)

                   expenses.RadioButton_Purchases.Checked = True
                   expenses.TextBox_Particulars.Text = "Paint"
                   expenses.Textbox_Amount.Text = "250.50"
                   Dim bought = expenses.Textbox_Transaction_Reference_Number.Text
                   expenses.Button_Expense.PerformClick()
                   Assert.Contains("New Purchases expenses record inserted successfully.", Ui.Messages)

                   ' Ordered by amount, so row 0 is the 1500 water payment and row 1 the 250.50
                   ' purchase.
                   Dim rows = Db.Table("select Transaction_Reference_Number,Particulars,Remarks,Amount,For_Month_Year from billtb where KB_ID=@p0 and Transaction_Type='Expenses' order by Amount desc", kb)
                   Assert.Equal(2, rows.Rows.Count)
                   ' A monthly payment stores its category in Particulars and the paid month in
                   ' For_Month_Year. A purchase stores "Purchases" in Particulars and the typed
                   ' text in Remarks.
                   Assert.Equal({monthly, "Monthly Bill Payment (Water)", "1500.00", ThisMonth.ToString("yyyy-MM-dd")}, {rows.Rows(0)(0), rows.Rows(0)(1), CDec(rows.Rows(0)(3)).ToString("0.00"), CDate(rows.Rows(0)(4)).ToString("yyyy-MM-dd")})
                   Assert.Equal({bought, "Purchases", "Paint", "250.50"}, {rows.Rows(1)(0), rows.Rows(1)(1), rows.Rows(1)(2), CDec(rows.Rows(1)(3)).ToString("0.00")})
                   ' After the water payment for ThisMonth is saved, the water pointer still reads
                   ' ThisMonth.
                   Assert.Equal(ThisMonth, CDate(Db.Scalar("select Previous_Month_Year_Expense_Water from admintb where KB_ID=@p0", kb)))

                   ' Searching by the purchase's reference leaves one row; Clear brings both back.
                   expenses.TextBoxSearch.Text = bought
                   expenses.Button_Search.PerformClick()
                   Assert.Equal(1, expenses.DataGridView_Expenses.Rows.Count)
                   expenses.Button_Clear.PerformClick()
                   Assert.Equal(2, expenses.DataGridView_Expenses.Rows.Count)

                   ' Right-click picks the row, the menu item shows the delete group box, and
                   ' Button_Delete then asks for the password in a dialog.
                   RightClick(expenses.DataGridView_Expenses, RowOf(expenses.DataGridView_Expenses, bought))
                   expenses.DeleteToolStripMenuItem.PerformClick()
                   Assert.True(expenses.GroupBox_Delete.Visible)
                   ' Disposes any earlier dialog so a new one is shown. The OnShown answer is
                   ' registered before Button_Delete is clicked, because the dialog appears during
                   ' that click and must be answered there.
                   My.Forms.LoginFormExpensesDelete = Nothing
                   Ui.OnShown(Of LoginFormExpensesDelete)(Sub(d)
                                                              d.PasswordTextBox.Text = "123456"
                                                              d.OK.PerformClick()
                                                          End Sub)
                   expenses.Button_Delete.PerformClick()
                   Assert.Contains("Record deleted successfully.", Ui.Messages)
                   ' The purchase is gone from billtb and from the grid; the water payment stays.
                   Assert.Equal(0, CInt(Db.Scalar("select count(*) from billtb where KB_ID=@p0 and Transaction_Reference_Number=@p1", kb, bought)))
                   Assert.Equal(1, expenses.DataGridView_Expenses.Rows.Count)
                   expenses.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Other_income_records_searches_clears_and_deletes()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = NewLedgerAccount()
                   My.Forms.other_income = Nothing
                   other_income.Show()
                   other_income.Textbox_Particulars.Text = "Scrap sales"
                   other_income.Textbox_Amount.Text = "320"
                   Dim trn = other_income.Textbox_Transaction_Reference_Number.Text
                   other_income.Button_Income.PerformClick()
                   Assert.Contains("New Other Income record inserted successfully.", Ui.Messages)
                   ' The saved row has Transaction_Type 'Other income', amount 320 and the typed
                   ' particulars.
                   Assert.Equal("Scrap sales", CStr(Db.Scalar("select Particulars from billtb where KB_ID=@p0 and Transaction_Type='Other income' and Transaction_Reference_Number=@p1 and Amount=320", kb, trn)))
                   ' A second row written straight to billtb, so the grid has two rows to search
                   ' and clear.
                   Row(kb, "Other income", "800000001", 10D, Date.Today, particulars:="Donation")
                   other_income.TextBoxSearch.Text = trn
                   other_income.Button_Search.PerformClick()
                   Assert.Equal(1, other_income.DataGridViewOtherIncome.Rows.Count)
                   other_income.Button_Clear.PerformClick()
                   Assert.Equal(2, other_income.DataGridViewOtherIncome.Rows.Count)

                   RightClick(other_income.DataGridViewOtherIncome, RowOf(other_income.DataGridViewOtherIncome, trn))
                   other_income.DeleteToolStripMenuItem.PerformClick()
                   Assert.True(other_income.GroupBox_Delete.Visible)
                   My.Forms.LoginFormOtherIncomeDelete = Nothing
                   Ui.OnShown(Of LoginFormOtherIncomeDelete)(Sub(d)
                                                                 d.PasswordTextBox.Text = "123456"
                                                                 d.OK.PerformClick()
                                                             End Sub)
                   other_income.Button_Delete.PerformClick()
                   Assert.Contains("Record deleted successfully.", Ui.Messages)
                   Assert.Equal(0, CInt(Db.Scalar("select count(*) from billtb where KB_ID=@p0 and Transaction_Reference_Number=@p1", kb, trn)))
                   Assert.Equal(1, other_income.DataGridViewOtherIncome.Rows.Count)
                   other_income.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Financial_report_for_this_month_lists_the_period_and_its_sections()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = NewLedgerAccount()
                   ' An expense for ThisMonth and an other-income row, both dated today, so This
                   ' Month covers them.
                   Row(kb, "Expenses", "700000001", 400D, Date.Today, forMonth:=ThisMonth, particulars:="Monthly Bill Payment (Water)")
                   Row(kb, "Other income", "700000002", 150D, Date.Today, particulars:="Scrap sales")
                   My.Forms.reports = Nothing
                   reports.Show()
                   reports.RadioButton_This_Month.Checked = True
                   reports.Button_Generate_Report.PerformClick()
                   Dim log = reports.TextBox_Log.Text
                   ' The log begins with the association name and account id, then the period
                   ' built from start_of_this_month and end_of_this_month.
                   Assert.StartsWith("Test Homes " & kb, log)
                   Assert.Contains("PERIOD: from " & start_of_this_month & " to " & end_of_this_month, log)
                   ' An expense line carries its particulars and the paid month as yyyy-MM; the
                   ' other-income line names its type "Other_income".
                   Assert.Contains("TRN:700000001 (Expenses : Monthly Bill Payment (Water) for " & ThisMonth.ToString("yyyy-MM"), log)
                   Assert.Contains("TRN:700000002 (Other_income : Scrap sales)", log)
                   Assert.True(reports.GroupBox_Summary.Visible)
                   ' Other income 150 less expenses 400 gives −250, compared in n2 form.
                   Assert.Equal((150D - 400D).ToString("n2"), reports.TextBox_Total_Balance.Text)
                   reports.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Transaction_records_for_a_range_show_details_and_search_and_clear()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = NewLedgerAccount()
                   Row(kb, "Water bill", "700000011", 1000D, Date.Today, "Unpaid", forMonth:=ThisMonth)
                   Row(kb, "Other income", "700000012", 150D, Date.Today, particulars:="Scrap sales")
                   ' Dated two years back, so This Year leaves it out and the grid shows 2 rows.
                   Row(kb, "Expenses", "700000013", 99D, Date.Today.AddYears(-2), particulars:="Purchases")
                   My.Forms.reports = Nothing
                   reports.Show()
                   reports.RadioButton_This_Year.Checked = True
                   reports.Button_Generate_Records.PerformClick()
                   Dim grid = reports.DataGridViewReports
                   Assert.True(grid.Visible)
                   Assert.Equal(2, grid.Rows.Count)
                   ' Clicking the water bill's row fills the detail labels. The amount has 2
                   ' decimals, For_Month_Year shows month name and year, and unit and account
                   ' appear as text.
                   Raise(grid, "OnCellClick", New DataGridViewCellEventArgs(0, RowOf(grid, "700000011")))
                   Assert.Equal({"700000011", "Water bill", "Unpaid", FormatNumber(1000, 2), ThisMonth.ToString("MMMM yyyy"), "Ana", "Cruz", "1", "100000001"},
                                {reports.Label_TRN.Text, reports.Label_TT.Text, reports.Label_BS.Text, reports.Label_A.Text, reports.Label_FMY.Text, reports.Label_FN.Text, reports.Label_LN.Text, reports.Label_UN.Text, reports.Label_AN.Text})
                   reports.TextBoxSearch.Text = "700000012"
                   reports.Button_Search.PerformClick()
                   Assert.Equal(1, grid.Rows.Count)
                   ' A search empties the detail labels.
                   Assert.Equal("", reports.Label_TRN.Text)
                   reports.Button_Clear.PerformClick()
                   Assert.Equal(2, grid.Rows.Count)
                   reports.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub An_expense_for_a_month_already_paid_is_refused()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = NewLedgerAccount()
                   ' An electricity expense already paid for ThisMonth.
                   Row(kb, "Expenses", "700000021", 800D, Date.Today, forMonth:=ThisMonth, particulars:="Monthly Bill Payment (Electricity)")
                   My.Forms.expenses = Nothing
                   expenses.Show()
                   expenses.RadioButton_Monthly_Electricity.Checked = True
                   ' Because ThisMonth is paid, the picker opens a month later. Moving it back to
                   ' ThisMonth raises the "already paid" message and disables the amount box and
                   ' the save button.
                   Assert.Equal(ThisMonth.AddMonths(1), expenses.DateTimePicker_Electricity.Value.Date)
                   expenses.DateTimePicker_Electricity.Value = ThisMonth
                   Assert.Contains(ThisMonth.ToString("yyyy-MM") & " Electricity bill is already paid.", Ui.Messages)
                   Assert.False(expenses.Textbox_Amount.Enabled)
                   Assert.False(expenses.Button_Expense.Enabled)
                   expenses.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Deleting_the_last_paid_month_moves_the_month_pointer_back()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = NewLedgerAccount()
                   ' The internet pointer is moved to next month, with an expense row paying that
                   ' month.
                   Row(kb, "Expenses", "700000031", 800D, Date.Today, forMonth:=ThisMonth.AddMonths(1), particulars:="Monthly Bill Payment (Internet)")
                   Db.Exec("update admintb set Previous_Month_Year_Expense_Internet=@p1 where KB_ID=@p0", kb, ThisMonth.AddMonths(1))
                   My.Forms.expenses = Nothing
                   expenses.Show()
                   RightClick(expenses.DataGridView_Expenses, RowOf(expenses.DataGridView_Expenses, "700000031"))
                   expenses.DeleteToolStripMenuItem.PerformClick()
                   My.Forms.LoginFormExpensesDelete = Nothing
                   Ui.OnShown(Of LoginFormExpensesDelete)(Sub(d)
                                                              d.PasswordTextBox.Text = "123456"
                                                              d.OK.PerformClick()
                                                          End Sub)
                   expenses.Button_Delete.PerformClick()
                   Assert.Contains("Record deleted successfully.", Ui.Messages)
                   ' Deleting that row moves the pointer back one month to ThisMonth. The picker
                   ' reopens there with the amount box enabled again.
                   Assert.Equal(ThisMonth, CDate(Db.Scalar("select Previous_Month_Year_Expense_Internet from admintb where KB_ID=@p0", kb)))
                   expenses.RadioButton_Monthly_Internet.Checked = True
                   Assert.Equal(ThisMonth, expenses.DateTimePicker_Internet.Value.Date)
                   Assert.True(expenses.Textbox_Amount.Enabled)
                   expenses.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Other_income_with_empty_particulars_is_refused()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = NewLedgerAccount()
                   My.Forms.other_income = Nothing
                   other_income.Show()
                   other_income.Textbox_Amount.Text = "320"
                   other_income.Button_Income.PerformClick()
                   ' Exactly one message is shown, and no billtb row is written for the account.
                   Assert.Equal({"Please specify what is this particular Other Income transaction."}, Ui.Messages.ToArray())
                   Assert.Equal(0, CInt(Db.Scalar("select count(*) from billtb where KB_ID=@p0", kb)))
                   other_income.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Financial_report_totals_and_balance_count_only_what_falls_in_the_range()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = NewLedgerAccount()
                   Dim d = Date.Today
                   ' Rows dated 60 days back fall before the range, which starts 10 days ago. The
                   ' 999 expense, 888 income and 777 water bill have no date inside it and must
                   ' count nowhere. The 200 advance and 100 incentive are dated back but used
                   ' yesterday, and they are expected in the used totals.
                   Dim before = d.AddDays(-60)
                   Row(kb, "Water bill", "700000041", 1000D, d.AddDays(-5), "Paid", d.AddDays(-2), ThisMonth)
                   Row(kb, "Monthly Dues bill", "700000042", 700D, before, "Paid", d.AddDays(-1), before)
                   Row(kb, "Monthly Dues bill", "700000043", 500D, d.AddDays(-3), "Unpaid", forMonth:=ThisMonth)
                   Row(kb, "Payment", "900000001", 1700D, d.AddDays(-1))
                   Row(kb, "Discount", "900000001", 50D, d.AddDays(-1), "Used", d.AddDays(-1))
                   Row(kb, "Advance Payment", "700000044", 200D, before, "Used", d.AddDays(-1))
                   Row(kb, "Advance Payment", "700000045", 300D, d.AddDays(-2), "Unused")
                   Row(kb, "Officer Monthly Incentive", "700000046", 100D, before, "Used", d.AddDays(-1), before)
                   Row(kb, "Officer Monthly Incentive", "700000047", 80D, d.AddDays(-4), "Unused", forMonth:=ThisMonth)
                   Row(kb, "Expenses", "700000048", 400D, d.AddDays(-2), particulars:="Purchases")
                   Row(kb, "Other income", "700000049", 150D, d.AddDays(-3), particulars:="Donation")
                   Row(kb, "Expenses", "700000050", 999D, before, particulars:="Services")
                   Row(kb, "Other income", "700000051", 888D, before, particulars:="Scrap")
                   Row(kb, "Water bill", "700000052", 777D, before, "Paid", before, before)
                   My.Forms.reports = Nothing
                   reports.Show()
                   reports.RadioButton_Manual.Checked = True
                   ' Only From is set; To keeps the value the form gives it.
                   reports.DateTimePicker_From.Value = d.AddDays(-10)
                   reports.Button_Generate_Report.PerformClick()
                   Assert.Empty(Ui.Messages)
                   Dim n = Function(x As Decimal) x.ToString("n2")
                   ' Expected: collected 1700, matching the payment row; not yet collected 500,
                   ' the unpaid dues; expenses 400; other income 150; advance used 200 and unused
                   ' 300; incentive used 100 and unused 80; discount 50; balance 1100. All are
                   ' compared in n2 form.
                   Assert.Equal({n(1700D), n(500D), n(400D), n(150D), n(200D), n(300D), n(100D), n(80D), n(50D), n(1100D)},
                                {reports.TextBox_Total_Collected.Text, reports.TextBox_Total_Not_Yet_Collected.Text, reports.TextBox_Total_Expenses.Text, reports.TextBox_Total_Other_Income.Text,
                                 reports.TextBox_Advance_Payment_Used.Text, reports.TextBox_Advance_Payment_Unused.Text, reports.TextBox_OMI_Used.Text, reports.TextBox_OMI_Unused.Text,
                                 reports.TextBox_Total_Discount_Given.Text, reports.TextBox_Total_Balance.Text})
                   ' The same balance appears in the log after two tabs.
                   Assert.Contains("Total Outstanding Balance: " & vbTab & vbTab & n(1100D), reports.TextBox_Log.Text)
                   reports.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_manual_range_ending_before_it_starts_is_refused()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = NewLedgerAccount()
                   Row(kb, "Other income", "700000061", 150D, Date.Today, particulars:="Donation")
                   My.Forms.reports = Nothing
                   reports.Show()
                   reports.RadioButton_Manual.Checked = True
                   ' Yesterday, earlier than the From date as the form opens it.
                   reports.DateTimePicker_To.Value = Date.Today.AddDays(-1)
                   reports.Button_Generate_Report.PerformClick()
                   reports.Button_Generate_Records.PerformClick()
                   Dim warning = "Warning! The TO date is earlier than the FROM date in DATE RANGE FILTER."
                   ' The report button and the records button each refuse the range once, with the
                   ' same warning. Neither the summary nor the grid is filled.
                   Assert.Equal({warning, warning}, Ui.Messages.ToArray())
                   Assert.False(reports.GroupBox_Summary.Visible)
                   Assert.Equal(0, reports.DataGridViewReports.Rows.Count)
                   reports.Close()
               End Sub)
    End Sub
End Class
