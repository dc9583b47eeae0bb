Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices

''' <summary>
''' Jobs 21, 29/30 (exports), 35 and 7 (Gcash/PayPal): what the program hands to Excel, Notepad and
''' the browser, seen through the stand-ins' output (CSV files, Notepad's and the browser's logs).
''' </summary>
Public Class ExportTests
    Implements IDisposable
    ''' <summary>
    ''' The temporary folder for the current test, or Nothing if Fresh was not called.
    ''' </summary>
    Private folder As String

    Public Sub Dispose() Implements IDisposable.Dispose
        If folder IsNot Nothing Then Directory.Delete(folder, True)
    End Sub

    ' A fresh folder for the stand-ins' output, and stubs/bin (beside tests/) first on PATH.
    Private Sub Fresh(<CallerFilePath> Optional source As String = "")
        ' A GUID in the folder name keeps each test's folder separate.
        folder = Path.Combine(Path.GetTempPath(), "albelia-export-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Environment.SetEnvironmentVariable("EXCEL_STUB_DIR", folder)
        Environment.SetEnvironmentVariable("NOTEPAD_STUB_LOG", Path.Combine(folder, "notepad.txt"))
        Environment.SetEnvironmentVariable("BROWSER_STUB_LOG", Path.Combine(folder, "browser.txt"))
        ' CallerFilePath is this source file's path, so stubs/bin is found relative to the tests
        ' folder wherever the tests run.
        Dim stubs = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(source), "..", "stubs", "bin"))
        Dim searched = Environment.GetEnvironmentVariable("PATH")
        ' PATH is process-wide and Fresh runs in every test, so the stubs folder is put in front
        ' only once rather than on every call.
        If Not searched.StartsWith(stubs) Then Environment.SetEnvironmentVariable("PATH", stubs & Path.PathSeparator & searched)
    End Sub

    ' The rows of the one CSV file the Excel stand-in wrote.
    Private Function Sheet() As String()
        Return File.ReadAllLines(Directory.GetFiles(folder, "*.csv").Single())
    End Function

    ' The lines a stand-in logged, once it has written them (it runs as a process of its own).
    Private Function Logged(name As String) As String()
        Dim log = Path.Combine(folder, name)
        ' A trailing line feed marks a finished line. The wait gives up after 10, and a log that
        ' never appeared yields an empty array.
        Ui.WaitFor(Function() File.Exists(log) AndAlso File.ReadAllText(log).EndsWith(vbLf), 10)
        Return If(File.Exists(log), File.ReadAllLines(log), {})
    End Function

    ' Raises a control's event as the user's action would (e.g. OnCellClick for a grid cell).
    Private Shared Sub Raise(control As Control, onEvent As String, args As EventArgs)
        ' GetMethod looks only at non-public instance members, which covers the protected On…
        ' raisers.
        control.GetType().GetMethod(onEvent, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {args})
    End Sub

    ' Owner of unit 1 (with a present tenant) and a bill dated today, as the program's own jobs leave them.
    Private Function AccountWithOwnerTenantAndBill() As String
        Dim kb = Db.NewAccount("ACTIVE")
        ' Fills unit 1 in place. The owner's account number is "A" plus the account key, so the
        ' export rows can be matched with kb.
        Db.Exec("update unittb set Account_Number=@p1,First_Name='JUAN',Last_Name='DELA CRUZ',Unit_Location='BLOCK 1',Status='Present Owner',Owner_Date_Started=now(),Bill_Monthly_Dues='Yes',Officer='No',Active='Yes',Membership_Fee='Billed' where KB_ID=@p0 and Unit_Number=1", kb, "A" & kb)
        ' The tenant's account number is "T" plus the key.
        Db.Exec("update tenanttb set Tenant_Account_Number=@p1,First_Name='MARIA',Last_Name='SANTOS',Status='Present Tenant',Tenant_Date_Started=now() where KB_ID=@p0 and Unit_Number=1", kb, "T" & kb)
        ' An unpaid 1500 Monthly Dues bill dated today, which the "Today" reports pick up.
        Db.Exec("insert into billtb (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Reference_Number,Transaction_Date,Transaction_Type,For_Month_Year,Amount,Bill_Status) values (@p0,1,@p1,'JUAN','DELA CRUZ','123456789',curdate(),'Monthly Dues bill',curdate(),1500,'Unpaid')", kb, "A" & kb)
        Return kb
    End Function

    <Fact>
    Public Sub Owners_export_writes_the_unit_owners_under_their_header()
        Ui.Run(Sub()
                   Ui.Reset()
                   Fresh()
                   Dim kb = AccountWithOwnerTenantAndBill()
                   My.Forms.Unit_management = Nothing
                   Unit_management.Show()
                   ' A cell click is raised at row 0, column 0 before the owners list is viewed.
                   Raise(Unit_management.DataGridView_All, "OnCellClick", New DataGridViewCellEventArgs(0, 0))
                   Unit_management.view_all_owners.PerformClick()
                   Unit_management.Button_Export_To_Excel_Owner.PerformClick()
                   Dim rows = Sheet()
                   Assert.Empty(Ui.Messages)
                   Assert.Equal("Unit_Number,Unit_Location,Account_Number,First_Name,Last_Name,Email_Address,Mobile_Phone,Unit_Area,Status,Owner_Date_Started,Water_Meter_Serial_Number,Initial_Water_Meter_Reading,Electricity_Meter_Serial_Number,Initial_Electricity_Meter_Reading,Vehicles,Bill_Monthly_Dues,Officer,Active", rows(0))
                   ' One header line plus one owner line, since only unit 1 has an owner.
                   Assert.Equal(2, rows.Length)
                   ' Email, phone and area were never set on the owner row, so they export as
                   ' empty fields.
                   Assert.StartsWith("1,BLOCK 1,A" & kb & ",JUAN,DELA CRUZ,,,,Present Owner,", rows(1))
                   ' The last three columns are Bill_Monthly_Dues, Officer and Active.
                   Assert.EndsWith(",Yes,No,Yes", rows(1))
                   Unit_management.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Tenants_export_writes_the_tenants_under_their_header()
        Ui.Run(Sub()
                   Ui.Reset()
                   Fresh()
                   Dim kb = AccountWithOwnerTenantAndBill()
                   My.Forms.Unit_management = Nothing
                   Unit_management.Show()
                   Raise(Unit_management.DataGridView_All, "OnCellClick", New DataGridViewCellEventArgs(0, 0))
                   Unit_management.view_all_tenants.PerformClick()
                   Unit_management.Button_Export_To_Excel_Tenant.PerformClick()
                   Dim rows = Sheet()
                   Assert.Empty(Ui.Messages)
                   Assert.Equal("KB_ID,Unit_Number,Tenant_Account_Number,First_Name,Last_Name,Email_Address,Mobile_Phone,Status,Tenant_Date_Started,New_Tenant_Fee", rows(0))
                   Assert.Equal(2, rows.Length)
                   ' The tenant export starts with KB_ID, so the line begins with the account key.
                   Assert.StartsWith(kb & ",1,T" & kb & ",MARIA,SANTOS,,,Present Tenant,", rows(1))
                   Unit_management.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Financial_report_goes_to_a_text_file_that_Notepad_is_asked_to_open()
        Ui.Run(Sub()
                   Ui.Reset()
                   Fresh()
                   AccountWithOwnerTenantAndBill()
                   My.Forms.reports = Nothing
                   reports.Show()
                   reports.RadioButton_Today.Checked = True
                   reports.Button_Generate_Report.PerformClick()
                   reports.Button_Notepad_Financial.PerformClick()
                   Dim opened = Logged("notepad.txt")
                   Assert.Empty(Ui.Messages)
                   ' Notepad was asked to open exactly one file.
                   Assert.Single(opened)
                   Assert.EndsWith("_Financial_Report.txt", opened(0))
                   ' The file holds the report text exactly, followed by a single line break.
                   Assert.Equal(reports.TextBox_Log.Text & Environment.NewLine, File.ReadAllText(opened(0)))
                   ' The report file is not inside the temporary folder's cleanup unless it was
                   ' written there, so the test deletes it itself.
                   File.Delete(opened(0))
                   reports.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Transaction_records_export_writes_the_records_under_their_header()
        Ui.Run(Sub()
                   Ui.Reset()
                   Fresh()
                   Dim kb = AccountWithOwnerTenantAndBill()
                   My.Forms.reports = Nothing
                   reports.Show()
                   reports.RadioButton_Today.Checked = True
                   reports.Button_Generate_Records.PerformClick()
                   reports.Button_Export_To_Excel.PerformClick()
                   Dim rows = Sheet()
                   Assert.Empty(Ui.Messages)
                   Assert.Equal("Transaction_Date,Transaction_Reference_Number,Transaction_Type,Bill_Status,Amount,Particulars,For_Month_Year,Remarks,Payment_Reference,Transaction_Date_Paid,Transaction_Date_Used,Last_Name,First_Name,Unit_Number,Account_Number", rows(0))
                   Assert.Equal(2, rows.Length)
                   ' The amount is exported with two decimals.
                   Assert.Contains(",123456789,Monthly Dues bill,Unpaid,1500.00,", rows(1))
                   Assert.EndsWith(",DELA CRUZ,JUAN,1,A" & kb, rows(1))
                   reports.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Generate_screen_text_goes_to_a_file_that_Notepad_is_asked_to_open()
        Ui.Run(Sub()
                   Ui.Reset()
                   Fresh()
                   Dim kb = AccountWithOwnerTenantAndBill()
                   My.Forms.Generate = Nothing
                   Generate.Show()
                   Generate.CheckBox_Select_All.Checked = True
                   Generate.Button_Generate_Owner.PerformClick()
                   Generate.Button_Export_To_Notepad.PerformClick()
                   Dim opened = Logged("notepad.txt")
                   Assert.Empty(Ui.Messages)
                   Assert.Single(opened)
                   Assert.EndsWith("Owner Profile.txt", opened(0))
                   Dim text = File.ReadAllText(opened(0))
                   ' The owner profile lays each field out as a label, three tabs and the value.
                   Assert.Contains("Account Number: " & vbTab & vbTab & vbTab & "A" & kb, text)
                   Assert.Equal(Generate.TextBox_Log.Text & Environment.NewLine, text)
                   File.Delete(opened(0))
                   ' The log is cleared so that the next Logged call waits for the second open
                   ' instead of returning the first line at once.
                   File.Delete(Path.Combine(folder, "notepad.txt"))
                   Generate.Button_MFB.PerformClick()
                   Generate.Button_Export_To_Notepad.PerformClick()
                   opened = Logged("notepad.txt")
                   Assert.EndsWith("Membership Fee Bill.txt", opened(0))
                   File.Delete(opened(0))
                   Generate.Close()
               End Sub)
    End Sub

    ' Signs in up to the splash screen's subscribe button and opens subscribe_kb as it does.
    Private Function OpenSubscribe() As String
        ' A trial account with 30 days credited, which the checkout link adds to the days bought.
        Dim kb = Db.NewAccount("TRIAL-ACTIVE", 30)
        ' Both default forms are cleared so each call starts from a fresh splash screen and
        ' subscribe form.
        My.Forms.SplashScreen1 = Nothing
        My.Forms.subscribe_kb = Nothing
        SplashScreen1.Show()
        Gate.PassCaptcha(SplashScreen1)
        ' This is the email NewAccount gave the account.
        SplashScreen1.TextBox_Enter_Email.Text = kb.ToLower() & "@hoa.test"
        SplashScreen1.Button_Verify.PerformClick()
        SplashScreen1.Button_Subscribe.PerformClick()
        ' Chooses the 150-unit, six-month package that the checkout URLs are checked against.
        subscribe_kb.RadioButton_150_Units.Checked = True
        subscribe_kb.RadioButton_6_Month.Checked = True
        Return kb
    End Function

    <Fact>
    Public Sub Gcash_and_PayPal_open_the_checkout_with_the_chosen_package()
        Ui.Run(Sub()
                   Ui.Reset()
                   Fresh()
                   Dim gcash = OpenSubscribe()
                   subscribe_kb.Button_Gcash.PerformClick()
                   ' A second account and a fresh sign-in, so each payment button runs from its
                   ' own subscribe form.
                   Dim paypal = OpenSubscribe()
                   subscribe_kb.Button_Paypal.PerformClick()
                   Ui.WaitFor(Function() Logged("browser.txt").Length = 2, 10)
                   Dim opened = Logged("browser.txt")
                   Assert.Empty(Ui.Messages)
                   ' Handing over to the payment page also asks the program to exit.
                   Assert.True(Ui.ExitRequested)
                   ' 183 days bought plus the 30 left of the trial, 150 units, 1710 pesos.
                   Assert.Matches("^https://billing\.example/paymongo/checkout\.php\?email=" & gcash.ToLower() & "@hoa\.test&tdc=213&puc=150&ssa=1710&kbid=" & gcash & "&trn=\d{9}$", opened(0))
                   ' The PayPal link carries the same query as the Gcash link and differs only in
                   ' its page.
                   Assert.Matches("^https://billing\.example/paypal/accessToken\.php\?email=" & paypal.ToLower() & "@hoa\.test&tdc=213&puc=150&ssa=1710&kbid=" & paypal & "&trn=\d{9}$", opened(1))
                   SplashScreen1.Close()
               End Sub)
    End Sub
End Class
