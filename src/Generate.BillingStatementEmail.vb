Imports System.Threading
Imports System.IO
Imports System.Data.OleDb
Imports EASendMail
Imports MySql.Data.MySqlClient

Partial Public Class Generate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a plain-text billing statement for each ticked row of DataGridView_Generate and mails
    ''' it through Gmail's SMTP server using EASendMail. For each owner it also saves a copy under
    ''' the Documents folder and adds a result line to TextBox_Log_Email_BS. Owners are handled one
    ''' at a time with an awaited five-second pause between them. Any abort (missing preferences,
    ''' failed send, any other exception or cancellation) ends the whole run, and the Finally block
    ''' still runs.
    ''' </summary>
    Private Async Sub Button_Send_BS_Click(sender As Object, e As EventArgs) Handles Button_Send_BS.Click

        ' Swapping the buttons makes Cancel available during the run. Only the nothing-ticked
        ' branch at the end puts Send back.
        Button_Cancel.Visible = True
        Button_Send_BS.Visible = False

        ' Label_SR counts owners started and Label_ES counts owners whose mail and file copy both
        ' finished. They restart from blank on each click.
        Label_SR.Text = String.Empty
        Label_ES.Text = String.Empty

        ' dtb holds the unpaid bill rows, dtg the preferences row, dtt the account row, dtp the
        ' present tenant, and dtv and dta the two sums. The tables are reused for every owner and
        ' Reset after each one.
        Dim dtb As New DataTable
        Dim dtg As New DataTable
        Dim dtt As New DataTable
        Dim dtp As New DataTable
        Dim dtv As New DataTable
        Dim dta As New DataTable

        ' One message and one server object serve the whole run. From, Subject, To and TextBody
        ' are overwritten for each owner before sending.
        Dim oMail As New SmtpMail(w.D(My.Settings.User_trial_ID_))
        Dim oServer As New SmtpServer("smtp.gmail.com")
        Dim oSmtp As New SmtpClient

        ' All ten period radio buttons are unchecked before sending starts.
        RadioButton_Today.Checked = False
        RadioButton_Yesterday.Checked = False
        RadioButton_This_Week.Checked = False
        RadioButton_Last_Week.Checked = False
        RadioButton_This_Month.Checked = False
        RadioButton_Last_Month.Checked = False
        RadioButton_This_Year.Checked = False
        RadioButton_Last_Year.Checked = False
        RadioButton_FTVB.Checked = False
        RadioButton_Manual.Checked = False

        ' TextBox_Log's text becomes the mail body and the saved file, so it must start empty. It
        ' is cleared again after each owner so statements do not run together.
        TextBox_Log.Clear()
        TextBox_Log_Email_BS.Clear()

        Try
            ' Opens the connection only when it is closed. The Finally block closes it on every
            ' exit path.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' sending_result counts ticked rows reached and email_sent counts completed sends.
            ' not_selected counts rows whose cell equals False, and count counts every row
            ' visited. The final checks compare these pairs.
            Dim total_unpaid As Decimal
            Dim balance As Decimal
            Dim advance_payment As Decimal
            Dim sending_result As Integer = 0
            Dim email_sent As Integer = 0
            Dim not_selected As Integer = 0
            Dim count As Integer = 0

            For Each dgvr As DataGridViewRow In DataGridView_Generate.Rows

                If dgvr.Cells("Selected").Value = True Then
                    ' cts is a class-level field replaced for each ticked owner, so the token
                    ' awaited at the end of this pass is always the newest source.
                    cts = New CancellationTokenSource
                    Label_Sending.Visible = True

                    ' The counter rises before anything is sent, so after a failure Label_SR is
                    ' one ahead of Label_ES.
                    sending_result = sending_result + 1
                    Label_SR.Text = sending_result.ToString
                    Dim acct_num As String = dgvr.Cells("Account_Number").Value
                    Dim ln As String = dgvr.Cells("Last_name").Value
                    Dim fn As String = dgvr.Cells("First_Name").Value
                    Dim ut_num As String = dgvr.Cells("Unit_Number").Value

                    ' The preferences are reloaded for every owner because dtg is Reset at the end
                    ' of each pass. Only row 0 of the result is read.
                    LoadDB("Select * from " + TableName2 + " where KB_ID='" + My.Settings.KB_ID + "'", dtg, connection)

                    ' A missing Gmail ID stops the whole run, not just this owner. Exit Sub still
                    ' passes through Finally, so the connection is closed and the tables are
                    ' disposed.
                    If IsDBNull(dtg.Rows(0).Item("Gmail_ID")) Then
                        Cursor = Cursors.Default
                        MsgBox("Gmail account is not configured in the Preferences.", vbExclamation, "AlbeLia®")
                        Label_Sending.Visible = False
                        Exit Sub
                    End If

                    oMail.From = dtg.Rows(0).Item("Gmail_ID").ToString + "@gmail.com"
                    oServer.User = dtg.Rows(0).Item("Gmail_ID").ToString

                    ' A missing app password aborts the run the same way as a missing Gmail ID.
                    If IsDBNull(dtg.Rows(0).Item("App_Password")) Then
                        Cursor = Cursors.Default
                        MsgBox("App Password is not configured in the Preferences.", vbExclamation, "AlbeLia®")
                        Label_Sending.Visible = False
                        Exit Sub
                    End If

                    ' The subject combines the association name with the current date and time, so
                    ' every mail in a run gets its own timestamp. Port 465 with ConnectSSLAuto
                    ' lets the library choose the SSL handshake.
                    oServer.Password = dtg.Rows(0).Item("App_Password").ToString
                    oMail.Subject = dtg.Rows(0).Item("HOA_Name").ToString + " Billing Statement " + DateTime.Now.ToString
                    oServer.Port = 465
                    oServer.ConnectType = SmtpConnectType.ConnectSSLAuto
                    oMail.Priority = MailPriority.High

                    ' Only rows whose Bill_Status is 'Unpaid' are loaded, so any row in dtb
                    ' decides which statement form is built below.
                    LoadDB("select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Account_Number='" + acct_num + "'and Bill_Status='Unpaid'", dtb, connection)
                    ' The account record, from row 0, supplies the recipient address, the names
                    ' used for the saved file and the vehicle count.
                    LoadDB("select * from " + TableName5 + " where KB_ID='" + My.Settings.KB_ID + "' and Account_Number='" + acct_num + "'", dtt, connection)

                    oMail.To = dtt.Rows(0).Item("Email_Address").ToString

                    ' With unpaid rows, an itemised statement is built. Otherwise the Else branch
                    ' sends a short statement that only notes there is no unpaid bill.
                    If dtb.Rows.Count > 0 Then

                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        Log(dtg.Rows(0).Item("HOA_Name").ToString)
                        Log("Billing Statement")
                        Log(" ")
                        Log("As of " + DateTime.Now.ToString)
                        Log(" ")
                        Log("Unit Number: " + ut_num)
                        Log("Account Number: " + acct_num)
                        Log("Owner's Name: " + ln + ", " + fn)

                        ' The tenant is looked up by unit number rather than account number. Only
                        ' the first 'Present Tenant' match is printed.
                        LoadDB("Select * from " + TableName6 + " where KB_ID='" + My.Settings.KB_ID + "' and Unit_Number='" + ut_num + "' and Status='Present Tenant'", dtp, connection)

                        If dtp.Rows.Count > 0 Then
                            Log("Tenant's Name: " + dtp.Rows(0).Item("Last_Name").ToString + ", " + dtp.Rows(0).Item("First_Name").ToString)
                        Else
                            Log("Tenant's Name: (no tenant)")
                        End If

                        Log(" ")
                        Log("Unpaid bills:")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        ' The heading spans three lines so that "Transaction Reference Number"
                        ' stacks under its column. Tab stops line the headings up with the rows
                        ' logged below.
                        Log("Date" + vbTab + vbTab + vbTab + "Transaction" + vbTab + "        Amount" + vbTab + vbTab + "Particulars")
                        Log("    " + vbTab + vbTab + vbTab + "Reference")
                        Log("    " + vbTab + vbTab + vbTab + "Number")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")

                        For j As Integer = 0 To dtb.Rows.Count - 1

                            ' The date pickers serve only as date holders for formatting. TD holds
                            ' the transaction date and FMY holds the month being billed.
                            DateTimePickerTD.Value = dtb.Rows(j).Item("Transaction_Date")

                            ' When For_Month_Year is null, the billed month falls back to the
                            ' transaction date.
                            If IsDBNull(dtb.Rows(j).Item("For_Month_Year")) Then
                                DateTimePickerFMY.Value = dtb.Rows(j).Item("Transaction_Date")
                            Else
                                DateTimePickerFMY.Value = dtb.Rows(j).Item("For_Month_Year")
                            End If

                            ' For payments the month is forced to the transaction date. Payment
                            ' has no Case below, so such rows add no line to the statement. Every
                            ' unpaid row is still counted in the sum at 296.
                            If dtb.Rows(j).Item("Transaction_Type") = "Payment" Then
                                DateTimePickerFMY.Value = dtb.Rows(j).Item("Transaction_Date")
                            End If

                            Select Case dtb.Rows(j).Item("Transaction_Type").ToString

                                Case "Water bill"

                                    ' FormatNumber rounds to two decimals with group separators,
                                    ' and {0,14} right-aligns the result in 14 characters. For
                                    ' example, 1234.5 becomes "      1,234.50", keeping the amount
                                    ' column straight.
                                    Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString + vbTab + dtb.Rows(j).Item("Transaction_Reference_Number").ToString + vbTab + String.Format("{0,14}", FormatNumber(dtb.Rows(j).Item("Amount"), 2)) + vbTab + vbTab + dtb.Rows(j).Item("Transaction_Type").ToString + " : (see details below)")
                                    Log(vbTab + vbTab + "Present Water Meter Reading = " + dtb.Rows(j).Item("Water_Present_Meter_Reading").ToString)
                                    Log(vbTab + vbTab + "Previous Water Meter Reading = " + dtb.Rows(j).Item("Water_Previous_Meter_Reading").ToString)
                                    ' CInt rounds each reading before subtracting. For example,
                                    ' 1250.6 becomes 1251 and 1180.4 becomes 1180, giving a
                                    ' consumption of 71. A null reading makes CInt throw, which
                                    ' ends the run through the outer Catch.
                                    Dim total_consumption As Integer = CInt(dtb.Rows(j).Item("Water_Present_Meter_Reading")) - CInt(dtb.Rows(j).Item("Water_Previous_Meter_Reading"))
                                    Log(vbTab + vbTab + "Total Consumption (in cubic meter)  = " + total_consumption.ToString)
                                    ' The minimum and rate come from the current preferences, not
                                    ' from the bill row. The amount printed above is the stored
                                    ' Amount, which this code does not recompute.
                                    Log(vbTab + vbTab + "Water Minimum Fee = " + dtg.Rows(0).Item("Water_Minimum").ToString)
                                    Log(vbTab + vbTab + "Water Rate per cubic meter = " + dtg.Rows(0).Item("Water_Rate").ToString)
                                    Log(vbTab + vbTab + "Water Bill Computation = Water Minimum Fee or Total Consumption * Water Rate whichever is higher.")
                                    Log(vbTab + vbTab + "Water Bill Month = " + DateTimePickerFMY.Value.ToString("yyyy-MM").ToString)

                                Case "Electricity bill"

                                    Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString + vbTab + dtb.Rows(j).Item("Transaction_Reference_Number").ToString + vbTab + String.Format("{0,14}", FormatNumber(dtb.Rows(j).Item("Amount"), 2)) + vbTab + vbTab + dtb.Rows(j).Item("Transaction_Type").ToString + " : (see details below)")
                                    Log(vbTab + vbTab + "Present Electricity Meter Reading = " + dtb.Rows(j).Item("Electricity_Present_Meter_Reading").ToString)
                                    Log(vbTab + vbTab + "Previous Electricity Meter Reading = " + dtb.Rows(j).Item("Electricity_Previous_Meter_Reading").ToString)
                                    ' Uses the same rounding and subtraction as the water case,
                                    ' applied to the electricity readings.
                                    Dim total_consumption As Integer = CInt(dtb.Rows(j).Item("Electricity_Present_Meter_Reading")) - CInt(dtb.Rows(j).Item("Electricity_Previous_Meter_Reading"))
                                    Log(vbTab + vbTab + "Total Consumption (in kWHr)  = " + total_consumption.ToString)
                                    Log(vbTab + vbTab + "Electricity Minimum Fee = " + dtg.Rows(0).Item("Electricity_Minimum").ToString)
                                    Log(vbTab + vbTab + "Electricity Rate per kWHr = " + dtg.Rows(0).Item("Electricity_Rate").ToString)
                                    Log(vbTab + vbTab + "Electricity Bill Computation = Electricity Minimum Fee or Total Consumption * Electricity Rate whichever is higher.")
                                    Log(vbTab + vbTab + "Electricity Bill Month = " + DateTimePickerFMY.Value.ToString("yyyy-MM").ToString)

                                Case "Monthly Dues bill"

                                    ' Monthly dues need no detail lines. The billed month is
                                    ' appended to the same row.
                                    Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString + vbTab + dtb.Rows(j).Item("Transaction_Reference_Number").ToString + vbTab + String.Format("{0,14}", FormatNumber(dtb.Rows(j).Item("Amount"), 2)) + vbTab + vbTab + dtb.Rows(j).Item("Transaction_Type").ToString + " for " + DateTimePickerFMY.Value.ToString("yyyy-MM").ToString)

                                Case "Parking Fee bill"

                                    ' When HasVehicles returns False, this bill is left out of the
                                    ' listing but still counts in the total at 296.
                                    If HasVehicles(dtt) Then
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString + vbTab + dtb.Rows(j).Item("Transaction_Reference_Number").ToString + vbTab + String.Format("{0,14}", FormatNumber(dtb.Rows(j).Item("Amount"), 2)) + vbTab + vbTab + dtb.Rows(j).Item("Transaction_Type").ToString + " : (see details below)")
                                        Log(vbTab + vbTab + "No. of vehicles = " + dtt.Rows(0).Item("Vehicles").ToString)
                                        Log(vbTab + vbTab + "Monthly Parking Fee per vehicle = " + dtg.Rows(0).Item("Parking_Fee_Per_Vehicle").ToString)
                                        Log(vbTab + vbTab + "Parking Fee Bill Month = " + DateTimePickerFMY.Value.ToString("yyyy-MM").ToString)
                                    End If

                                Case "Others bill"

                                    ' Only "Others" bills show their free-text Particulars, which
                                    ' come from the filtered Particulars box.
                                    Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString + vbTab + dtb.Rows(j).Item("Transaction_Reference_Number").ToString + vbTab + String.Format("{0,14}", FormatNumber(dtb.Rows(j).Item("Amount"), 2)) + vbTab + vbTab + dtb.Rows(j).Item("Transaction_Type").ToString + " : " + dtb.Rows(j).Item("Particulars").ToString)

                                Case "Membership Fee bill", "New Tenant Fee bill", "Water Connection Fee bill", "Electricity Connection Fee bill"

                                    ' These one-time fees print a single row with no extra detail.
                                    Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString + vbTab + dtb.Rows(j).Item("Transaction_Reference_Number").ToString + vbTab + String.Format("{0,14}", FormatNumber(dtb.Rows(j).Item("Amount"), 2)) + vbTab + vbTab + dtb.Rows(j).Item("Transaction_Type").ToString)

                            End Select

                        Next

                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        ' The SQL sum covers every unpaid row of the account, including rows the
                        ' Select Case printed nothing for.
                        LoadDB("select sum(Amount) as total_unpaid from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Bill_Status='Unpaid' and Account_Number='" + acct_num + "'", dtv, connection)

                        ' SUM over no matching rows returns one row holding NULL, which is why the
                        ' null check falls back to 0. The outer Else covers a result with no rows
                        ' at all.
                        If dtv.Rows.Count > 0 Then
                            If IsDBNull(dtv.Rows(0).Item("total_unpaid")) Then
                                total_unpaid = 0
                                TextBox_Total_Unpaid.Text = total_unpaid.ToString("n2")
                            Else
                                Dim total_unpaid_no_null As Decimal = dtv.Rows(0).Item("total_unpaid")
                                TextBox_Total_Unpaid.Text = total_unpaid_no_null.ToString("n2")
                            End If
                        Else
                            Dim total_unpaid_no_null As Decimal = 0
                            TextBox_Total_Unpaid.Text = total_unpaid_no_null.ToString("n2")
                        End If

                        ' Only advance payments still marked 'Unused' reduce the balance.
                        LoadDB("Select sum(Amount) as advance_payment from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Account_Number='" + acct_num + "' and Transaction_Type='Advance Payment' and Bill_Status='Unused'", dta, connection)

                        If dta.Rows.Count > 0 Then
                            If IsDBNull(dta.Rows(0).Item("advance_payment")) Then
                                advance_payment = 0
                                TextBox_Advance_Payment.Text = advance_payment.ToString("n2")
                            Else
                                Dim advance_payment_no_null As Decimal = dta.Rows(0).Item("advance_payment")
                                TextBox_Advance_Payment.Text = advance_payment_no_null.ToString("n2")
                            End If
                        Else
                            Dim advance_payment_no_null As Decimal = 0
                            TextBox_Advance_Payment.Text = advance_payment_no_null.ToString("n2")
                        End If

                        ' The balance is parsed back from the "n2" text in the boxes. For example,
                        ' "1,500.00" minus "200.00" gives 1300, shown as "1,300.00". Both parse
                        ' and format use the current culture.
                        balance = CDec(TextBox_Total_Unpaid.Text) - CDec(TextBox_Advance_Payment.Text)
                        TextBox_Balance.Text = balance.ToString("n2")

                        Log("Unpaid Bills Total: " + TextBox_Total_Unpaid.Text)
                        Log("Advance Payment: " + TextBox_Advance_Payment.Text)
                        Log("Balance: " + TextBox_Balance.Text)
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        ' The full statement built by Log becomes the mail body at this point,
                        ' before the boxes are cleared.
                        oMail.TextBody = TextBox_Log.Text

                        Try
                            ' SendMail runs synchronously. The only awaited step in the loop is
                            ' the delay at the end of each owner.
                            oSmtp.SendMail(oServer, oMail)
                            Label_Sending.Visible = False

                        Catch ex As Exception
                            Cursor = Cursors.Default
                            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
                            Exit Sub
                        End Try

                        Dim bs_filePath As String
                        Dim bs_folderPath As String
                        Dim bs_fileName As String

                        ' Copies go under the user's Documents folder, in one subfolder per day
                        ' named yyyy-MM-dd.
                        bs_filePath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                        bs_folderPath = Path.Combine(bs_filePath, "AlbeLia®_Files\Emailed_Billing_Statement\" + DateTime.Now.ToString("yyyy-MM-dd"))

                        If Not Directory.Exists(bs_folderPath) Then
                            Directory.CreateDirectory(bs_folderPath)
                        End If

                        ' The file is named Last_First.txt from the account record. A second send
                        ' to the same owner on the same day overwrites it.
                        bs_fileName = Path.Combine(bs_folderPath, dtt.Rows(0).Item("Last_Name").ToString + "_" + dtt.Rows(0).Item("First_Name").ToString + ".txt")

                        ' Dispose releases the handle from File.Create so the StreamWriter below
                        ' can open the file. With append set to False, the writer replaces any
                        ' earlier content.
                        If Not File.Exists(bs_fileName) Then
                            File.Create(bs_fileName).Dispose()
                        End If

                        Dim bs_Writer As New StreamWriter(bs_fileName, False)

                        bs_Writer.WriteLine(TextBox_Log.Text)
                        bs_Writer.Close()

                        ' The blank line separates this owner's result from the previous one in
                        ' the result log. The folder path is rebuilt the same way as above.
                        Log_Email_BS("")
                        Log_Email_BS(dtt.Rows(0).Item("Last_Name").ToString + ", " + dtt.Rows(0).Item("First_Name").ToString + " billing statement was successfully sent to email address " + dtt.Rows(0).Item("Email_Address").ToString & " and a copy is saved in folder:")

                        Dim bspath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                        Dim bsplace As String = Path.Combine(bspath, "AlbeLia®_Files\Emailed_Billing_Statement\" + DateTime.Now.ToString("yyyy-MM-dd"))
                        Log_Email_BS(bsplace)

                        ' Clearing these boxes keeps this owner's figures out of the next
                        ' statement.
                        TextBox_Log.Clear()
                        TextBox_Advance_Payment.Text = String.Empty
                        TextBox_Account_Number.Text = String.Empty
                        TextBox_Total_Unpaid.Text = String.Empty

                        ' Reset drops both rows and columns, so the next owner's queries fill
                        ' empty tables. Because dtg is reset too, the preferences are reloaded at
                        ' the start of each pass.
                        dtt.Reset()
                        dtb.Reset()
                        dtv.Reset()
                        dtg.Reset()
                        dtp.Reset()
                        dta.Reset()

                        ' Counted only after the send, the file write and the log line have all
                        ' succeeded.
                        email_sent = email_sent + 1
                        Label_ES.Text = email_sent.ToString

                    Else
                        ' With no unpaid rows, neither sum is queried. The statement keeps the
                        ' same header and column layout but lists no amounts.
                        Label_Sending.Visible = True

                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        Log(dtg.Rows(0).Item("HOA_Name").ToString)
                        Log("Billing Statement")
                        Log(" ")
                        Log("As of " + DateTime.Now.ToString)
                        Log(" ")
                        Log("Unit Number: " + ut_num)
                        Log("Account Number: " + acct_num)
                        Log("Owner's Name: " + ln + ", " + fn)

                        ' The tenant lookup is the same as in the itemised branch.
                        LoadDB("Select * from " + TableName6 + " where KB_ID='" + My.Settings.KB_ID + "' and Unit_Number='" + ut_num + "' and Status='Present Tenant'", dtp, connection)

                        If dtp.Rows.Count > 0 Then
                            Log("Tenant's Name: " + dtp.Rows(0).Item("Last_Name").ToString + ", " + dtp.Rows(0).Item("First_Name").ToString)
                        Else
                            Log("Tenant's Name: (no tenant)")
                        End If

                        Log(" ")
                        Log("Details:")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        Log("Date" + vbTab + vbTab + vbTab + "Transaction" + vbTab + "        Amount" + vbTab + vbTab + "Particulars")
                        Log("    " + vbTab + vbTab + vbTab + "Reference")
                        Log("    " + vbTab + vbTab + vbTab + "Number")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        ' This single line replaces the bill rows and totals.
                        Log("(No unpaid bill.)")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")

                        ' This send, the file copy, the result lines, the clearing and the
                        ' counting repeat the itemised branch step for step.
                        oMail.TextBody = TextBox_Log.Text

                        Try
                            oSmtp.SendMail(oServer, oMail)
                            Label_Sending.Visible = False

                        Catch ex As Exception
                            Cursor = Cursors.Default
                            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
                            Exit Sub
                        End Try

                        Dim bs_filePath As String
                        Dim bs_folderPath As String
                        Dim bs_fileName As String

                        bs_filePath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                        bs_folderPath = Path.Combine(bs_filePath, "AlbeLia®_Files\Emailed_Billing_Statement\" + DateTime.Now.ToString("yyyy-MM-dd"))

                        If Not Directory.Exists(bs_folderPath) Then
                            Directory.CreateDirectory(bs_folderPath)
                        End If

                        ' Uses the same Last_First.txt name, so a same-day copy from either branch
                        ' overwrites the other.
                        bs_fileName = Path.Combine(bs_folderPath, dtt.Rows(0).Item("Last_Name").ToString + "_" + dtt.Rows(0).Item("First_Name").ToString + ".txt")

                        If Not File.Exists(bs_fileName) Then
                            File.Create(bs_fileName).Dispose()
                        End If

                        Dim bs_Writer As New StreamWriter(bs_fileName, False)

                        bs_Writer.WriteLine(TextBox_Log.Text)
                        bs_Writer.Close()

                        Log_Email_BS("")
                        Log_Email_BS(dtt.Rows(0).Item("Last_Name").ToString + ", " + dtt.Rows(0).Item("First_Name").ToString + " billing statement was successfully sent to email address " + dtt.Rows(0).Item("Email_Address").ToString & " and a copy is saved in folder:")

                        Dim bspath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                        Dim bsplace As String = Path.Combine(bspath, "AlbeLia®_Files\Emailed_Billing_Statement\" + DateTime.Now.ToString("yyyy-MM-dd"))
                        Log_Email_BS(bsplace)

                        TextBox_Log.Clear()
                        TextBox_Advance_Payment.Text = String.Empty
                        TextBox_Account_Number.Text = String.Empty
                        TextBox_Total_Unpaid.Text = String.Empty

                        ' Resets the tables for the next owner, exactly as after an itemised
                        ' statement.
                        dtt.Reset()
                        dtb.Reset()
                        dtv.Reset()
                        dtg.Reset()
                        dtp.Reset()
                        dta.Reset()

                        email_sent = email_sent + 1
                        Label_ES.Text = email_sent.ToString

                    End If

                    ' Pauses five seconds after each ticked owner. Cancelling the token throws
                    ' OperationCanceledException, which ends the loop and is caught silently
                    ' below.
                    Await Task.Delay(5000, cts.Token)

                ElseIf dgvr.Cells("Selected").Value = False Then
                    ' Rows counted here let the check after the loop detect that nothing was
                    ' ticked.
                    not_selected = not_selected + 1
                End If

                ' Every row visited is counted, ticked or not.
                count = count + 1

            Next

            ' The counts match only when every row was unticked. For example, with 12 rows and
            ' none ticked, both are 12. The buttons are then restored and the user is prompted.
            If count = not_selected Then
                Label_Sending.Visible = False
                Button_Cancel.Visible = False
                Button_Send_BS.Visible = True
                MsgBox("Select an account by ticking the corresponding checkbox in SELECTED column of the datagridview.", vbInformation, "AlbeLia®")
                TextBox_Log.Clear()

            ElseIf sending_result = email_sent Then
                ' After a full run both buttons are hidden, so another run needs the form to show
                ' Send again.
                Button_Cancel.Visible = False
                Button_Send_BS.Visible = False
                Label_Sending.Visible = False
                Log_Email_BS("")
                Log_Email_BS("...done...")

            End If

        Catch ex As OperationCanceledException
            ' Button_Cancel stopped the run between two owners: no error to report.
        Catch ex As Exception
            ' Any other exception, such as a missing account row or a null meter reading, ends the
            ' run with this message. Counters and labels keep their last values.
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            ' Closing here and again in Finally is harmless, because Close on an already closed
            ' connection does nothing.
            connection.Close()
            Exit Sub

        Finally
            ' Runs on every exit, including the Exit Sub statements inside Try. The tables are
            ' disposed and the connection is closed for each outcome.
            dtt.Dispose()
            dtb.Dispose()
            dtv.Dispose()
            dtg.Dispose()
            dtp.Dispose()
            dta.Dispose()
            connection.Close()
        End Try

    End Sub

End Class
