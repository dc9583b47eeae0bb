''' <summary>
''' Drives the Payment and SOA forms against bills set up through BillingData for a fresh owner,
''' then reads billtb and logtb back to check what each form computed and recorded. OpenPayment
''' fills the owner's unit, account and name fields before showing the form, and each test first
''' seeds bills with given reference numbers, types, amounts and statuses. The payment tests tick
''' every unpaid bill, compute, enter cash and pay, then query billtb by account, type and status
''' through Rows. Advance payments, incentives and discounts are taken off the total, and any cash
''' above the total is kept as a new unused advance payment. The statement test checks the row
''' count, the advance payment shown and the resulting balance.
''' </summary>
Public Class PaymentTests
    ''' <summary>Opens Payment for the owner, as unittransaction's Payment menu does.</summary>
    Private Shared Sub OpenPayment(acct As String)
        ' Disposes any earlier Payment instance, then sets the header fields before Show, so the
        ' form already has the unit, account and name when it opens.
        My.Forms.Payment = Nothing
        Payment.Label_Unit_Number.Text = BillingData.OwnerUnit
        Payment.Textbox_Account_Number.Text = acct
        Payment.Textbox_First_Name.Text = BillingData.OwnerFirst
        Payment.Textbox_Last_Name.Text = BillingData.OwnerLast
        Payment.Show()
    End Sub

    Private Shared Function UnpaidList() As CheckedListBox
        ' Single requires exactly one CheckedListBox inside the group box and fails otherwise.
        Return Payment.GroupBox_Checked_Listbox.Controls.OfType(Of CheckedListBox)().Single()
    End Function

    Private Shared Function Rows(acct As String, type As String, status As String) As DataTable
        ' ifnull turns a null Bill_Status into '', so passing "" as the status matches payment
        ' rows that carry no status.
        Return Db.Table("select * from billtb where KB_ID=@p0 and Account_Number=@p1 and Transaction_Type=@p2 and ifnull(Bill_Status,'')=@p3", My.Settings.KB_ID, acct, type, status)
    End Function

    <Fact>
    Public Sub Payment_lists_unpaid_bills_and_pays_the_checked_ones()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim acct = BillingData.NewOwner()
                   BillingData.NewBill(acct, "400000001", "Water bill", 200D)
                   BillingData.NewBill(acct, "400000002", "Others bill", 300D)
                   BillingData.NewBill(acct, "400000003", "Others bill", 40D, "Paid")
                   OpenPayment(acct)
                   Assert.Equal(2, UnpaidList().Items.Count)
                   ' The grid lists all three bills, including the one already paid, while the
                   ' unpaid list above holds only two.
                   Assert.Equal(3, Payment.DataGridViewPay.Rows.Count)
                   Payment.TextBoxSearch.Text = "400000002"
                   Payment.Button_Search.PerformClick()
                   Assert.Equal(1, Payment.DataGridViewPay.Rows.Count)
                   Payment.Button_Clear.PerformClick()
                   ' A search by reference number narrows the grid to one row, and Clear restores
                   ' all three.
                   Assert.Equal(3, Payment.DataGridViewPay.Rows.Count)

                   Payment.CheckBox_CheckAll.Checked = True
                   Payment.Button_Compute.PerformClick()
                   ' 200 + 300 = 500; the bill already paid (40) is not checked.
                   Assert.Equal(500D, CDec(Payment.Textbox_Amount_Selected.Text))
                   Dim trn = Payment.Textbox_Transaction_Reference_Number.Text
                   Payment.TextBox_Money.Text = "500"
                   Payment.Button_Pay.PerformClick()
                   Assert.Contains("New payment record inserted successfully.", Ui.Messages)
                   Assert.Equal(500D, CDec(Rows(acct, "Payment", "").Rows(0)("Amount")))
                   ' Three Paid rows under this KB_ID: the two just paid plus the one created as
                   ' Paid.
                   Assert.Equal(3, Db.Table("select * from billtb where KB_ID=@p0 and Bill_Status='Paid'", My.Settings.KB_ID).Rows.Count)
                   Assert.Equal("Paid under TRN" & trn, Db.Scalar("select Payment_Reference from billtb where KB_ID=@p0 and Transaction_Reference_Number='400000001'", My.Settings.KB_ID))
                   ' Exact cash leaves no excess, so no unused advance payment is created.
                   Assert.Equal(0, Rows(acct, "Advance Payment", "Unused").Rows.Count)
                   Assert.Equal(1, Db.Table("select * from logtb where KB_ID=@p0 and Log like @p1", My.Settings.KB_ID, "TRN " & trn & " Payment%").Rows.Count)
                   Assert.DoesNotContain(Ui.Messages, Function(m) m.Contains("internet connection"))
               End Sub)
    End Sub

    <Fact>
    Public Sub Payment_takes_off_advance_incentive_and_discount_refuses_less_cash_and_keeps_the_excess()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim acct = BillingData.NewOwner()
                   Db.Exec("update admintb set OMI='Yes' where KB_ID=@p0", My.Settings.KB_ID)
                   BillingData.NewBill(acct, "500000001", "Water bill", 1500D)
                   BillingData.NewBill(acct, "500000002", "Advance Payment", 200D, "Unused")
                   BillingData.NewBill(acct, "500000003", "Officer Monthly Incentive", 100D, "Unused")
                   OpenPayment(acct)
                   Payment.CheckBox_CheckAll.Checked = True
                   Payment.Button_Compute.PerformClick()
                   Assert.Equal(200D, CDec(Payment.TextBox_Advance_Payment.Text))
                   Assert.Equal(100D, CDec(Payment.TextBox_AOMI.Text))
                   Payment.CheckBox_Discount.Checked = True
                   Payment.TextBox_Discount.Text = "50"
                   Payment.Button_Discount_Accept.PerformClick()
                   Payment.TextBox_Money.Text = "1000"
                   Payment.Button_Pay.PerformClick()
                   ' 1500 − 200 advance − 100 incentive − 50 discount = 1,150.00, so 1000 cash is
                   ' refused and nothing is recorded.
                   Assert.Contains("Enter amount equal or higher than 1,150.00", Ui.Messages)
                   Assert.Equal(0, Rows(acct, "Payment", "").Rows.Count)

                   Payment.TextBox_Money.Text = "1200"
                   Payment.Button_Pay.PerformClick()
                   Assert.Equal(1200D, CDec(Rows(acct, "Payment", "").Rows(0)("Amount")))
                   Assert.Equal(1, Rows(acct, "Water bill", "Paid").Rows.Count)
                   Assert.Equal(50D, CDec(Rows(acct, "Discount", "Used").Rows(0)("Amount")))
                   Assert.Equal(1, Rows(acct, "Officer Monthly Incentive", "Used").Rows.Count)
                   Assert.Equal(200D, CDec(Rows(acct, "Advance Payment", "Used").Rows(0)("Amount")))
                   ' Paying 1200 against 1150 marks the 200 advance as Used and keeps the 50
                   ' excess as a new Unused advance payment.
                   Assert.Equal(50D, CDec(Rows(acct, "Advance Payment", "Unused").Rows(0)("Amount")))

                   BillingData.NewBill(acct, "500000004", "Others bill", 100D)
                   OpenPayment(acct)
                   Payment.CheckBox_CheckAll.Checked = True
                   Payment.Button_Compute.PerformClick()
                   ' The new 100 bill is offset by the 50 left from before; the incentive is now
                   ' Used, so AOMI is 0 and 50 cash settles it exactly.
                   Assert.Equal(50D, CDec(Payment.TextBox_Advance_Payment.Text))
                   Assert.Equal(0D, CDec(Payment.TextBox_AOMI.Text))
                   Payment.TextBox_Money.Text = "50"
                   Payment.Button_Pay.PerformClick()
                   Assert.Equal(1, Rows(acct, "Others bill", "Paid").Rows.Count)
                   Assert.Equal(0, Rows(acct, "Advance Payment", "Unused").Rows.Count)
                   Assert.DoesNotContain(Ui.Messages, Function(m) m.Contains("internet connection"))
               End Sub)
    End Sub

    <Fact>
    Public Sub Statement_of_account_shows_the_bills_and_the_balance()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim acct = BillingData.NewOwner()
                   BillingData.NewBill(acct, "600000001", "Water bill", 300D)
                   BillingData.NewBill(acct, "600000002", "Others bill", 150D)
                   BillingData.NewBill(acct, "600000003", "Others bill", 90D, "Paid")
                   BillingData.NewBill(acct, "600000004", "Advance Payment", 100D, "Unused")
                   My.Forms.SOA = Nothing
                   SOA.Label_Unit_Number.Text = BillingData.OwnerUnit
                   SOA.Textbox_Account_Number.Text = acct
                   SOA.Textbox_First_Name.Text = BillingData.OwnerFirst
                   SOA.Textbox_Last_Name.Text = BillingData.OwnerLast
                   SOA.Show()
                   Assert.Equal(4, SOA.DataGridViewSOA.Rows.Count)
                   Assert.Equal(100D, CDec(SOA.TextBox_Advance_Payment.Text))
                   ' 300 + 150 unpaid − 100 advance = 350; the paid 90 bill counts toward neither
                   ' the balance nor the advance payment.
                   Assert.Equal(350D, CDec(SOA.Textbox_Balance.Text))
                   SOA.Close()
                   Assert.DoesNotContain(Ui.Messages, Function(m) m.Contains("internet connection"))
               End Sub)
    End Sub
End Class
