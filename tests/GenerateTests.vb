Imports System.IO

''' <summary>
''' Generate (jobs 31-33): statements to files and on screen, the screen reports, and the bill
''' runs, through the form as Main opens it.
''' </summary>
Public Class GenerateTests
    ''' <summary>
    ''' Account id made by NewAssociation. Every seed, query and account number ("A" &amp; kb &amp;
    ''' unit) below is scoped by it, so each test works only on its own rows.
    ''' </summary>
    Private kb As String
    ''' <summary>
    ''' The month before FirstDayOfMonth(Now), as yyyy-MM-dd. It is stored as the previous-billing
    ''' pointer in previoustb and as For_Month_Year of seeded bills, so a bill run finds the current
    ''' month still to bill; the bill-run test expects For_Month_Year to equal FirstDayOfMonth(Now).
    ''' </summary>
    Private lastMonth As String = FirstDayOfMonth(Now).AddMonths(-1).ToString("yyyy-MM-dd")
    ''' <summary>
    ''' Today's date as text, used as Transaction_Date of every seeded row and as its paid or used
    ''' date; the This Month reports find the rows through it.
    ''' </summary>
    Private today As String = Now.ToString("yyyy-MM-dd")

    ''' <summary>
    ''' An account with its bill settings as Preferences leaves them, two present owners (unit 1 an
    ''' officer with 2 vehicles and a tenant, unit 2 not), last billed a month ago.
    ''' </summary>
    Private Sub NewAssociation(Optional fixedAmounts As String = "Yes")
        kb = Db.NewAccount("ACTIVE")
        ' Points the program's e-mail setting at this account's subscriber address.
        ' Screen_reports_show_their_data seeds its subscription payment under the same address and
        ' expects the history report to list it.
        My.Settings.E_mail = CStr(Db.Scalar("select email_address from subscribertb where KB_ID=@p0", kb))
        ' With fixedAmounts "Yes", dues, membership and new-tenant fee are flat: 500, 1000 and
        ' 200. With "No" they become per-area rates of 10, 20 and 5, so unit 1 (area 40) gets 400,
        ' 800 and 200, and unit 2 (area 50) gets 500 and 1000. Parking at 300 per vehicle gives
        ' unit 1, with 2 vehicles, 600.
        Db.Exec("update admintb set OMI='Yes',Officer_Monthly_Incentive=100,Monthly_Dues_Bill='Yes',Monthly_Dues=@p1,Monthly_Dues_Fixed_Amount=@p2," &
                "Water_Bill='Yes',Water_Rate=20,Water_Minimum=150,Water_Connection_Fee=500,Electricity_Bill='Yes',Electricity_Rate=10,Electricity_Minimum=100,Electricity_Connection_Fee=500," &
                "Parking_Bill='Yes',Parking_Fee_Per_Vehicle=300,Membership_Bill='Yes',Membership_Fee=@p3,Membership_Fixed_Amount=@p2,New_Tenant_Bill='Yes',New_Tenant_Fee=@p4,New_Tenant_Fixed_Amount=@p2,Other_Bill='Yes' where KB_ID=@p0",
                kb, If(fixedAmounts = "Yes", 500, 10), fixedAmounts, If(fixedAmounts = "Yes", 1000, 20), If(fixedAmounts = "Yes", 200, 5))
        ' Unit 1 is the only officer and the only unit with vehicles, so a monthly run writes
        ' exactly one parking bill and one officer incentive.
        Owner(1, "A" & kb & "1", "Juan", "Cruz", 40, 2, "Yes")
        Owner(2, "A" & kb & "2", "Maria", "Santos", 50, 0, "No")
        ' Clears any unit-1 tenant row first, so unit 1 has one present tenant whose fee is 'Not
        ' Yet Billed'. The new-tenant run then writes one bill, and the statement shows "Reyes,
        ' Pedro".
        Db.Exec("delete from tenanttb where KB_ID=@p0 and Unit_Number=1", kb)
        Db.Exec("insert into tenanttb (KB_ID,Unit_Number,Tenant_Account_Number,First_Name,Last_Name,Email_Address,Mobile_Phone,Status,Tenant_Date_Started,New_Tenant_Fee) values (@p0,1,@p1,'Pedro','Reyes','pedro@hoa.test','0917','Present Tenant',NOW(),'Not Yet Billed')", kb, "T" & kb & "1")
    End Sub

    ''' <summary>
    ''' Makes a unit owned: an owner row in unittb, plus a previoustb row with previous readings 120
    ''' (water) and 230 (electricity) and month pointers at lastMonth.
    ''' </summary>
    Private Sub Owner(unit As Integer, account As String, first As String, last As String, area As Integer, vehicles As Integer, officer As String)
        ' Only the unowned row for the unit (null Account_Number) is removed, so the insert leaves
        ' one row per unit rather than two.
        Db.Exec("delete from unittb where KB_ID=@p0 and Unit_Number=@p1 and Account_Number is null", kb, unit)
        Db.Exec("insert into unittb (KB_ID,Unit_Number,Unit_Location,Account_Number,First_Name,Last_Name,Email_Address,Mobile_Phone,Unit_Area,Status,Owner_Date_Started,Water_Meter_Serial_Number,Initial_Water_Meter_Reading,Electricity_Meter_Serial_Number,Initial_Electricity_Meter_Reading,Vehicles,Bill_Monthly_Dues,Officer,Active,Membership_Fee) " &
                "values (@p0,@p1,'Block 1',@p2,@p3,@p4,@p5,'0918',@p6,'Present Owner',NOW(),'WM-1',100,'EM-1',200,@p7,'Yes',@p8,'Yes','Not Yet Billed')", kb, unit, account, first, last, first.ToLower() & "@hoa.test", area, vehicles, officer)
        ' The incentive pointer is set only for an officer; for others Nothing is passed in its
        ' place.
        Db.Exec("insert into previoustb (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Water_Previous_Meter_Reading,Electricity_Previous_Meter_Reading,Previous_Month_Year_Water,Previous_Month_Year_Electricity,Previous_Month_Year_MD,Previous_Month_Year_PF,Previous_Month_Year_OMI) " &
                "values (@p0,@p1,@p2,@p3,@p4,120,230,@p5,@p5,@p5,@p5,@p6)", kb, unit, account, first, last, lastMonth, If(officer = "Yes", lastMonth, Nothing))
    End Sub

    ''' <summary>A row as Billing (bills) or Payment (payments, advances) writes it.</summary>
    Private Sub Row(unit As Integer, type As String, amount As Decimal, status As String, Optional trn As String = Nothing, Optional forMonth As String = Nothing, Optional paidRef As String = Nothing)
        ' Unit 0 marks an association-level row such as an expense or other income: unit goes in
        ' as DBNull and there is no account number.
        Dim account = If(unit = 0, Nothing, "A" & kb & unit)
        ' Water readings 120 to 135 give the consumption of 15 the statement must show. An omitted
        ' trn becomes "TRN" plus 10 hex digits of a new Guid. Paid and used dates are set only for
        ' the matching status.
        Db.Exec("insert into billtb (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Transaction_Type,Bill_Status,For_Month_Year,Payment_Reference,Transaction_Date_Paid,Transaction_Date_Used,Particulars,Water_Previous_Meter_Reading,Water_Present_Meter_Reading,Electricity_Previous_Meter_Reading,Electricity_Present_Meter_Reading) " &
                "values (@p0,@p1,@p2,'Juan','Cruz',@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12,120,135,230,250)",
                kb, If(unit = 0, CObj(DBNull.Value), unit), account, today, amount, If(trn, "TRN" & Guid.NewGuid().ToString("N").Substring(0, 10)), type, status, forMonth,
                paidRef, If(status = "Paid", today, Nothing), If(status = "Used", today, Nothing), If(type = "Others bill" OrElse type = "Expenses" OrElse type = "Other Income", "Gate repair", Nothing))
    End Sub

    ''' <summary>
    ''' Setting the default instance to Nothing disposes any Generate form left from an earlier
    ''' test. Show then builds a new one that loads this account instead of keeping an old grid and
    ''' log.
    ''' </summary>
    Private Function OpenGenerate() As Generate
        My.Forms.Generate = Nothing
        Generate.Show()
        Return Generate
    End Function

    ''' <summary>
    ''' Sets every row's Selected cell to whether its Unit_Number is listed, so unlisted rows are
    ''' unticked; Tick(g, 1) leaves unit 2 out.
    ''' </summary>
    Private Sub Tick(g As Generate, ParamArray units() As Integer)
        For Each r As DataGridViewRow In g.DataGridView_Generate.Rows
            r.Cells("Selected").Value = units.Contains(CInt(r.Cells("Unit_Number").Value))
        Next
    End Sub

    ''' <summary>
    ''' My Documents\AlbeLia®_Files\&lt;kind&gt;\&lt;today as yyyy-MM-dd&gt;, computed at call time.
    ''' </summary>
    Private Function Folder(kind As String) As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "AlbeLia®_Files\" & kind & "\" & Now.ToString("yyyy-MM-dd"))
    End Function

    ''' <summary>
    ''' Fails with the full path if the file is absent. It deletes the file after reading, so a
    ''' later run cannot pass on a file left by this one.
    ''' </summary>
    Private Function ReadAndDelete(kind As String, name As String) As String
        Dim file = Path.Combine(Folder(kind), name)
        Assert.True(IO.File.Exists(file), "missing " & file)
        Dim text = IO.File.ReadAllText(file)
        IO.File.Delete(file)
        Return text
    End Function

    <Fact>
    Public Sub Statements_go_to_files_and_to_the_screen()
        Ui.Run(Sub()
                   Ui.Reset()
                   NewAssociation()
                   ' Unit 1 owes dues 500 and water 300, while parking 600 is already paid by
                   ' TRNPAY1. The statement balance is therefore 500 + 300 = 800.00.
                   Row(1, "Monthly Dues bill", 500, "Unpaid", "TRNDUES1", lastMonth)
                   Row(1, "Water bill", 300, "Unpaid", "TRNWATER1", lastMonth)
                   Row(1, "Parking Fee bill", 600, "Paid", "TRNPARK1", lastMonth, "Paid under TRNPAY1")
                   Row(1, "Payment", 600, Nothing, "TRNPAY1")
                   Dim g = OpenGenerate()
                   Tick(g, 1, 2)
                   g.Button_Generate_Bill.PerformClick()
                   Dim bill = ReadAndDelete("Billing_Statement", "Cruz_Juan_Unit_No._1.txt")
                   Assert.Contains("Billing Statement", bill)
                   Assert.Contains("TRNDUES1", bill)
                   Assert.Contains("Total Consumption (in cubic meter)  = 15", bill)
                   Assert.Contains("Tenant's Name: Reyes, Pedro", bill)
                   Assert.Contains("Balance: 800.00", bill)
                   Assert.Contains("(No unpaid bill.)", ReadAndDelete("Billing_Statement", "Santos_Maria_Unit_No._2.txt"))
                   Assert.Contains("2 account/s successfully generated", g.TextBox_Log.Text)

                   ' Unlike the billing statement, the statement of account lists the paid parking
                   ' bill and the payment itself.
                   g.Button_Generate_SOA.PerformClick()
                   Dim soa = ReadAndDelete("Statement_Of_Account", "Cruz_Juan_Unit_No._1.txt")
                   Assert.Contains("Statement Of Account", soa)
                   Assert.Contains("TRNPARK1", soa)
                   Assert.Contains("TRNPAY1", soa)
                   Assert.Contains("(No transaction record.)", ReadAndDelete("Statement_Of_Account", "Santos_Maria_Unit_No._2.txt"))

                   ' The screen variants write the same statements into TextBox_Log instead of
                   ' files.
                   g.Button_Generate_Bill_Screen.PerformClick()
                   Assert.Contains("TRNWATER1", g.TextBox_Log.Text)
                   Assert.Contains("Balance: 800.00", g.TextBox_Log.Text)
                   g.Button_Generate_SOA_Screen.PerformClick()
                   Assert.Contains("TRNPAY1", g.TextBox_Log.Text)
                   Assert.Contains("Santos", g.TextBox_Log.Text)
                   Assert.Empty(Ui.Messages)
                   g.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Billing_statement_balance_takes_off_the_unused_advance()
        Ui.Run(Sub()
                   Ui.Reset()
                   NewAssociation()
                   ' 1500 unpaid less the 200 unused advance gives 1,300.00.
                   Row(1, "Monthly Dues bill", 1500, "Unpaid", "TRNDUES2", lastMonth)
                   Row(1, "Advance Payment", 200, "Unused", "TRNADV1")
                   Dim g = OpenGenerate()
                   Tick(g, 1)
                   g.Button_Generate_Bill_Screen.PerformClick()
                   Assert.Contains("Unpaid Bills Total: 1,500.00", g.TextBox_Log.Text)
                   Assert.Contains("Advance Payment: 200.00", g.TextBox_Log.Text)
                   Assert.Contains("Balance: 1,300.00", g.TextBox_Log.Text)
                   g.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Screen_reports_show_their_data()
        Ui.Run(Sub()
                   Ui.Reset()
                   NewAssociation()
                   Row(1, "Monthly Dues bill", 500, "Unpaid", "TRNDUES3", lastMonth)
                   Row(1, "Water bill", 300, "Paid", "TRNWATER3", lastMonth, "Paid under TRNPAY3")
                   Row(1, "Payment", 300, Nothing, "TRNPAY3")
                   Row(1, "Officer Monthly Incentive", 100, "Unused", "TRNOMI3", lastMonth)
                   Row(0, "Expenses", 750, Nothing, "TRNEXP3")
                   Row(0, "Other Income", 420, Nothing, "TRNINC3")
                   ' A subscription payment dated today under the account's e-mail, for the
                   ' subscription history report to find.
                   Db.Exec("insert into albeliatb (email_address,status_update_time,Plan_ID,Payment_ID,amount,total_days_credited,package_unit_count) values (@p0,@p1,'Paypal','PAYID-TEST3',1425,30,3)", My.Settings.E_mail, today)
                   Dim g = OpenGenerate()
                   ' Re-ticks units 1 and 2 before every click, so each report runs on the same
                   ' selection, then returns what the report wrote to the log.
                   Dim show = Function(b As Button) As String
                                  Tick(g, 1, 2)
                                  b.PerformClick()
                                  Return g.TextBox_Log.Text
                              End Function
                   Assert.Contains("Cruz", show(g.Button_Generate_Owner))
                   Assert.Contains("Reyes", show(g.Button_Generate_Tenant))
                   Assert.Contains("Reyes", show(g.Button_OT_History))
                   Assert.Contains("120", show(g.Button_Generate_Previous_Water_Meter_Reading))
                   Assert.Contains("230", show(g.Button_Generate_Previous_Electricity_Meter_Reading))
                   Assert.Contains("Cruz", show(g.Button_Generate_Vehicles))
                   ' Each date-filtered report runs with This Month selected; every seeded row is
                   ' dated today, so it falls in that range.
                   g.RadioButton_This_Month.Checked = True
                   Assert.Contains("TRNDUES3", show(g.Button_Generate_Collectibles))
                   g.RadioButton_This_Month.Checked = True
                   Assert.Contains("750", show(g.Button_Generate_Expenses))
                   g.RadioButton_This_Month.Checked = True
                   Assert.Contains("420", show(g.Button_Generate_Other_Income))
                   g.RadioButton_This_Month.Checked = True
                   Assert.Contains("TRNWATER3", show(g.Button_Payment_Summary))
                   g.RadioButton_This_Month.Checked = True
                   Assert.Contains("TRNPAY3", show(g.Button_Payment_History))
                   g.RadioButton_This_Month.Checked = True
                   Assert.Contains("TRNOMI3", show(g.Button_OMI_History))
                   g.RadioButton_This_Month.Checked = True
                   Assert.Contains("PAYID-TEST3", show(g.Button_Subsc_Hist))
                   Assert.Empty(Ui.Messages)
                   g.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' Rows of one bill type for the account, ordered by unit, so array comparisons read unit 1
    ''' then unit 2.
    ''' </summary>
    Private Function Bills(type As String) As DataTable
        Return Db.Table("select Unit_Number,Amount,For_Month_Year,Bill_Status from billtb where KB_ID=@p0 and Transaction_Type=@p1 order by Unit_Number", kb, type)
    End Function

    <Fact>
    Public Sub Bill_runs_write_recurring_membership_and_new_tenant_bills()
        Ui.Run(Sub()
                   Ui.Reset()
                   NewAssociation()
                   Row(1, "Payment", 0, Nothing, "TRNSTART")
                   Dim g = OpenGenerate()
                   ' The monthly run writes dues of 500 for both owners, parking of 600 for unit 1
                   ' only, and the 100 incentive for the officer with status Unused.
                   g.Button_MRB.PerformClick()
                   Dim dues = Bills("Monthly Dues bill")
                   Assert.Equal(2, dues.Rows.Count)
                   Assert.Equal(500D, CDec(dues.Rows(0)("Amount")))
                   Assert.Equal(FirstDayOfMonth(Now), CDate(dues.Rows(0)("For_Month_Year")))
                   Dim parking = Bills("Parking Fee bill")
                   Assert.Equal(1, parking.Rows.Count)
                   Assert.Equal(600D, CDec(parking.Rows(0)("Amount")))
                   Dim incentive = Bills("Officer Monthly Incentive")
                   Assert.Equal(1, incentive.Rows.Count)
                   Assert.Equal("Unused", CStr(incentive.Rows(0)("Bill_Status")))
                   g.Button_MFB.PerformClick()
                   Assert.Equal({1000D, 1000D}, Bills("Membership Fee bill").AsEnumerable().Select(Function(r) CDec(r("Amount"))).ToArray())
                   g.Button_NTF.PerformClick()
                   Dim tenantFee = Bills("New Tenant Fee bill")
                   Assert.Equal(1, tenantFee.Rows.Count)
                   Assert.Equal(200D, CDec(tenantFee.Rows(0)("Amount")))
                   Assert.Empty(Ui.Messages)
                   g.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Bill_runs_by_area_write_their_rows_once()
        Ui.Run(Sub()
                   Ui.Reset()
                   NewAssociation("No")
                   Row(1, "Payment", 0, Nothing, "TRNSTART")
                   Dim g = OpenGenerate()
                   ' Reassigned at the start of each pass, so after the loop it holds only the
                   ' second pass's logs.
                   Dim secondRun = ""
                   For pass = 1 To 2
                       g.Button_MRB.PerformClick()
                       secondRun = g.TextBox_Log.Text
                       g.Button_MFB.PerformClick()
                       secondRun &= g.TextBox_Log.Text
                       g.Button_NTF.PerformClick()
                       secondRun &= g.TextBox_Log.Text
                   Next
                   ' Per-area amounts, one row per unit despite two runs: dues 40 × 10 = 400 and
                   ' 50 × 10 = 500, membership 800 and 1000, and the tenant fee 40 × 5 = 200.
                   Assert.Equal({400D, 500D}, Bills("Monthly Dues bill").AsEnumerable().Select(Function(r) CDec(r("Amount"))).ToArray())
                   Assert.Equal(1, Bills("Parking Fee bill").Rows.Count)
                   Assert.Equal(1, Bills("Officer Monthly Incentive").Rows.Count)
                   Assert.Equal({800D, 1000D}, Bills("Membership Fee bill").AsEnumerable().Select(Function(r) CDec(r("Amount"))).ToArray())
                   Assert.Equal({200D}, Bills("New Tenant Fee bill").AsEnumerable().Select(Function(r) CDec(r("Amount"))).ToArray())
                   Assert.Contains("All monthly dues bill are updated.", secondRun)
                   Assert.Contains("All monthly parking fee bill are updated.", secondRun)
                   Assert.Contains("All monthly officer incentive are updated.", secondRun)
                   Assert.Contains("All unit owner were already billed", secondRun)
                   Assert.Contains("All new tenant account were already billed", secondRun)
                   Assert.Empty(Ui.Messages)
                   g.Close()
               End Sub)
    End Sub
End Class
