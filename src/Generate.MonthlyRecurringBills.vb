' Runs the monthly recurring billing pass for the association identified by My.Settings.KB_ID and
' manages which email panels are visible on the Generate form. The billing button works through
' three sections in a fixed order: monthly dues, parking fees and officer incentives. Each section
' reads the association's settings row and then the qualifying units. For each unit it works out
' the next unbilled month. Where that month has started, it writes a bill row, a log row and the
' advanced month inside one transaction on the shared connection. The show and hide helpers toggle
' the log, statement and memo controls, and the cancel handler signals cts and reports the
' cancellation in both email logs.
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports System.Runtime
Imports System.Windows
Imports EASendMail

Partial Public Class Generate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears the grid selection, hides the email panels, then bills each section in turn. All
    ''' progress goes to TextBox_Log through Log. A failure anywhere stops every later section, but
    ''' bills already committed for earlier units stay in the database.
    ''' </summary>
    Private Sub Button_MRB_Click(sender As Object, e As EventArgs) Handles Button_MRB.Click
        Me.Cursor = Cursors.WaitCursor
        ' DirectCast expects column 0 of every row to be a checkbox cell; any other cell type
        ' throws an InvalidCastException here, before the Try block is entered.
        For Each row As DataGridViewRow In DataGridView_Generate.Rows
            DirectCast(row.Cells(0), DataGridViewCheckBoxCell).Value = False
        Next
        Me.Text = "Generate (AlbeLia®) - Monthly Recurring Bills"
        TextBox_To_Notepad.Text = "Monthly Recurring Bills"
        ' Both hide helpers make TextBox_Log visible again, so the billing messages written below
        ' can be seen instead of the email panels.
        Email_BS_hide()
        Email_memo_hide()
        Button_Export_To_Notepad.Visible = True

        ' Every period radio button is unchecked so that no date range appears selected while the
        ' billing results are shown.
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

        CheckBox_Select_All.Checked = False

        ' Each section has its own three tables: the association's settings row, the candidate
        ' units, and a one-row table holding the next billing month for the current account.
        Dim dt_monthly_bills As DataTable = New DataTable
        Dim dt_kba As DataTable = New DataTable
        Dim dt_units As DataTable = New DataTable

        Dim dt_monthly_parking_fee_bill As DataTable = New DataTable
        Dim dt_kba_parking As DataTable = New DataTable
        Dim dt_account_parking As DataTable = New DataTable

        Dim dt_monthly_officer_incentive As DataTable = New DataTable
        Dim dt_kba_officer_incentive As DataTable = New DataTable
        Dim dt_account_officer_incentive As DataTable = New DataTable

        ' The counters only record whether any account was due. Zero means every account was
        ' already up to date, and the section then logs that fact instead of bill lines.
        Dim Bill_counter_Monthly_dues As Integer = 0
        Dim Parking_fee_bill_counter As Integer = 0
        Dim Officer_incentive_counter As Integer = 0

        TextBox_Log.Clear()

        Try
            ' The connection is opened once and shared by every query and transaction below. It is
            ' closed in the Catch or Finally block.
            If connection.State = ConnectionState.Closed Then connection.Open()
            'Monthly Dues Bill starts
            Call LoadDB("select * from " & TableName2 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "'", dt_kba, connection)
            Log("... generating monthly dues bill ...")
            ' If no settings row matches KB_ID, this section writes nothing beyond its heading and
            ' the run moves straight on to parking fees.
            If dt_kba.Rows.Count > 0 Then
                If dt_kba.Rows(0)("Monthly_Dues_Bill").ToString = "Yes" Then
                    ' Only active units flagged for monthly dues are billed. They are ordered by
                    ' unit number, so the log lists bills in that order.
                    Call LoadDB("select * from " & TableName5 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Bill_Monthly_Dues='Yes' and Active='Yes' order by Unit_Number", dt_units, connection)
                    If dt_units.Rows.Count > 0 Then
                        For i = 0 To dt_units.Rows.Count - 1
                            ' MySQL's DATE_ADD moves the last billed month forward by one. For
                            ' example, a stored value of the first of March yields the first of
                            ' April, which is the month to bill now.
                            Call LoadDB("select DATE_ADD(Previous_Month_Year_MD, INTERVAL +1 MONTH) as present_billing_monthMD from " & TableName1 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(dt_units.Rows(i)("Account_Number").ToString) & "'", dt_monthly_bills, connection)
                            ' The bill is due when the first day of the next month is not later
                            ' than now. An account several months behind still gets only one month
                            ' per click, because the stored month advances by exactly one month on
                            ' each pass. If the account has no row in TableName1, Rows(0) throws
                            ' and the Catch block ends the run.
                            If DateTime.Compare(FirstDayOfMonth(CDate(dt_monthly_bills.Rows(0)("present_billing_monthMD").ToString)), DateTime.Now) <= 0 Then
                                Bill_counter_Monthly_dues = Bill_counter_Monthly_dues + 1
                                ' The handler is invoked once per bill, and
                                ' Textbox_Transaction_Reference_Number.Text is read afterwards.
                                ' Each bill, its log line and its log row therefore all carry the
                                ' reference number current after that call.
                                Call Button_Random_Click(sender, e)
                                ' The bill, its log row and the month update are committed
                                ' together; if the run stops before the commit, closing the
                                ' connection rolls all of them back.
                                Dim transaction As MySqlTransaction = connection.BeginTransaction()
                                ' Monthly_Dues_Fixed_Amount picks the pricing rule. If it holds
                                ' neither "Yes" nor "No", nothing is written and the month is not
                                ' advanced. The account is still counted and committed empty on
                                ' every run.
                                If dt_kba.Rows(0)("Monthly_Dues_Fixed_Amount").ToString = "Yes" Then
                                    ' With a fixed amount, every unit is billed the same
                                    ' Monthly_Dues value, whatever its size.
                                    Dim Amount_to_be_billed As Decimal = CDec(dt_kba.Rows(0)("Monthly_Dues"))
                                    ' The bill is stored as Unpaid with today's date as its
                                    ' transaction date. For_Month_Year holds the first day of the
                                    ' month being billed, not today.
                                    ExecuteNonQuery("insert into " & TableName & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Transaction_Type,Bill_Status,For_Month_Year) values ('" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "','" & MySqlHelper.EscapeString(dt_units.Rows(i)("Unit_Number").ToString) & "','" & MySqlHelper.EscapeString(dt_units.Rows(i)("Account_Number").ToString) & "','" & MySqlHelper.EscapeString(dt_units.Rows(i)("First_Name").ToString) & "','" & MySqlHelper.EscapeString(dt_units.Rows(i)("Last_Name").ToString) & "','" & DateTime.Now.ToString("yyyy-MM-dd") & "','" & CStr(Amount_to_be_billed) & "','" & MySqlHelper.EscapeString(Textbox_Transaction_Reference_Number.Text) & "','Monthly Dues bill','Unpaid', '" & FirstDayOfMonth(dt_monthly_bills.Rows(0)("present_billing_monthMD").ToString).ToString("yyyy-MM-dd") & "')", connection)
                                    Log("TRN " & Textbox_Transaction_Reference_Number.Text & " Monthly Dues bill of Unit No. " & dt_units.Rows(i)("Unit_Number").ToString & " for month of " & FirstDayOfMonth(dt_monthly_bills.Rows(0)("present_billing_monthMD").ToString).ToString("yyyy-MM") & " amounting to " & Amount_to_be_billed.ToString & " is generated.")
                                    Log1("TRN " & Textbox_Transaction_Reference_Number.Text & " Monthly Dues bill")
                                    ' TextBox1_Log's text becomes one row in the log table. It is
                                    ' cleared right after, so the next bill's row starts empty.
                                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID,Log_Date,Log) values ('" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox1_Log.Text) & "')", connection)
                                    TextBox1_Log.Clear()
                                    ' Recording the billed month is what makes the next run
                                    ' compute the following month. Without this update, the same
                                    ' month would be billed again on every click.
                                    ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_MD='" & FirstDayOfMonth(dt_monthly_bills.Rows(0)("present_billing_monthMD").ToString).ToString("yyyy-MM-dd") & "' where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(dt_units.Rows(i)("Account_Number").ToString) & "'", connection)
                                ElseIf dt_kba.Rows(0)("Monthly_Dues_Fixed_Amount").ToString = "No" Then
                                    ' Per-area pricing multiplies the rate by the unit's area. For
                                    ' example, a rate of 2.5 and a Unit_Area of 40 give a bill of
                                    ' 100.
                                    Dim Amount_to_be_billed As Decimal = CDec(dt_kba.Rows(0)("Monthly_Dues")) * CDec(dt_units.Rows(i)("Unit_Area"))
                                    ExecuteNonQuery("insert into " & TableName & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Transaction_Type,Bill_Status,For_Month_Year) values ('" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "','" & MySqlHelper.EscapeString(dt_units.Rows(i)("Unit_Number").ToString) & "','" & MySqlHelper.EscapeString(dt_units.Rows(i)("Account_Number").ToString) & "','" & MySqlHelper.EscapeString(dt_units.Rows(i)("First_Name").ToString) & "','" & MySqlHelper.EscapeString(dt_units.Rows(i)("Last_Name").ToString) & "','" & DateTime.Now.ToString("yyyy-MM-dd") & "','" & CStr(Amount_to_be_billed) & "','" & MySqlHelper.EscapeString(Textbox_Transaction_Reference_Number.Text) & "','Monthly Dues bill','Unpaid', '" & FirstDayOfMonth(dt_monthly_bills.Rows(0)("present_billing_monthMD").ToString).ToString("yyyy-MM-dd") & "')", connection)
                                    Log("TRN " & Textbox_Transaction_Reference_Number.Text & " Monthly Dues bill of Unit No. " & dt_units.Rows(i)("Unit_Number").ToString & " for month of " & FirstDayOfMonth(dt_monthly_bills.Rows(0)("present_billing_monthMD").ToString).ToString("yyyy-MM") & " amounting to " & Amount_to_be_billed.ToString & " is generated.")
                                    Log1("TRN " & Textbox_Transaction_Reference_Number.Text & " Monthly Dues bill")
                                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID,Log_Date,Log) values ('" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox1_Log.Text) & "')", connection)
                                    TextBox1_Log.Clear()
                                    ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_MD='" & FirstDayOfMonth(dt_monthly_bills.Rows(0)("present_billing_monthMD").ToString).ToString("yyyy-MM-dd") & "' where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(dt_units.Rows(i)("Account_Number").ToString) & "'", connection)
                                End If
                                ' A commit is reached only when every statement above succeeded.
                                ' An exception skips it and leaves the transaction to the
                                ' connection close described above.
                                transaction.Commit()
                            End If
                            ' Reset drops both the rows and the columns. The next LoadDB therefore
                            ' fills a fresh table, and Rows(0) refers to the current account
                            ' rather than the first one loaded.
                            dt_monthly_bills.Reset()
                        Next
                        If Bill_counter_Monthly_dues = 0 Then
                            Log("All monthly dues bill are updated.")
                        End If
                    Else
                        Log("This homeowner association has no active owner whom will be billed with monthly dues.")
                    End If
                Else
                    Log("This homeowner association does not collect monthly dues.")
                End If
            End If
            'Monthly Dues Bill ends

            'Parking Fee Bill starts
            Call LoadDB("select * from " & TableName2 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "'", dt_kba_parking, connection)
            ' The parking section repeats the settings query into its own table. It runs whether
            ' or not the dues section billed anything.
            Log(" ")
            Log("... generating monthly parking fee bill ...")
            If dt_kba_parking.Rows.Count > 0 Then
                If dt_kba_parking.Rows(0)("Parking_Bill").ToString = "Yes" Then
                    ' Parking candidates use the same filter as the dues section,
                    ' Bill_Monthly_Dues='Yes' and Active='Yes'. A unit excluded from dues is never
                    ' charged parking either.
                    Call LoadDB("select * from " & TableName5 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Bill_Monthly_Dues='Yes' and Active='Yes' order by Unit_Number", dt_account_parking, connection)
                    If dt_account_parking.Rows.Count > 0 Then
                        For i = 0 To dt_account_parking.Rows.Count - 1
                            Call LoadDB("select DATE_ADD(Previous_Month_Year_PF, INTERVAL +1 MONTH) as present_billing_monthPF from " & TableName1 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(dt_account_parking.Rows(i)("Account_Number").ToString) & "'", dt_monthly_parking_fee_bill, connection)
                            ' Previous_Month_Year_PF is tracked separately from the dues month, so
                            ' the parking fee and the dues of one unit can be for different
                            ' months.
                            If DateTime.Compare(FirstDayOfMonth(CDate(dt_monthly_parking_fee_bill.Rows(0)("present_billing_monthPF").ToString)), DateTime.Now) <= 0 Then
                                Parking_fee_bill_counter = Parking_fee_bill_counter + 1
                                Call Button_Random_Click(sender, e)
                                Dim transaction As MySqlTransaction = connection.BeginTransaction()
                                ' A unit with no vehicles gets no bill and no log row, but it is
                                ' still counted. Its parking month is still advanced below, so it
                                ' never builds up missed months.
                                If CDec(dt_account_parking.Rows(i)("Vehicles")) > 0 Then
                                    ' The fee scales with the number of vehicles. For example, a
                                    ' per-vehicle fee of 500 and 2 vehicles give a bill of 1000.
                                    Dim Amount_to_be_billed As Decimal = CDec(dt_kba_parking.Rows(0)("Parking_Fee_Per_Vehicle")) * CDec(dt_account_parking.Rows(i)("Vehicles"))
                                    ExecuteNonQuery("insert into " & TableName & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Transaction_Type,Bill_Status,For_Month_Year) values ('" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "','" & MySqlHelper.EscapeString(dt_account_parking.Rows(i)("Unit_Number").ToString) & "','" & MySqlHelper.EscapeString(dt_account_parking.Rows(i)("Account_Number").ToString) & "','" & MySqlHelper.EscapeString(dt_account_parking.Rows(i)("First_Name").ToString) & "','" & MySqlHelper.EscapeString(dt_account_parking.Rows(i)("Last_Name").ToString) & "','" & DateTime.Now.ToString("yyyy-MM-dd") & "','" & CStr(Amount_to_be_billed) & "','" & MySqlHelper.EscapeString(Textbox_Transaction_Reference_Number.Text) & "','Parking Fee bill','Unpaid', '" & FirstDayOfMonth(dt_monthly_parking_fee_bill.Rows(0)("present_billing_monthPF").ToString).ToString("yyyy-MM-dd") & "')", connection)
                                    Log("TRN " & Textbox_Transaction_Reference_Number.Text & " Parking fee bill of Unit No. " & dt_account_parking.Rows(i)("Unit_Number").ToString & " for month of " & FirstDayOfMonth(dt_monthly_parking_fee_bill.Rows(0)("present_billing_monthPF").ToString).ToString("yyyy-MM") & " amounting to " & Amount_to_be_billed.ToString & " is generated.")
                                    Log1("TRN " & Textbox_Transaction_Reference_Number.Text & " Parking Fee bill")
                                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox1_Log.Text) & "')", connection)
                                    TextBox1_Log.Clear()
                                End If
                                ' This update sits outside the vehicle check, so every due account
                                ' moves forward one month whether it was billed or not.
                                ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_PF='" & FirstDayOfMonth(dt_monthly_parking_fee_bill.Rows(0)("present_billing_monthPF").ToString).ToString("yyyy-MM-dd") & "' where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and  Account_Number='" & MySqlHelper.EscapeString(dt_account_parking.Rows(i)("Account_Number").ToString) & "'", connection)
                                transaction.Commit()
                            End If
                            ' Reset is needed here for the same reason as in the dues loop, so
                            ' each account's month is read from a fresh table.
                            dt_monthly_parking_fee_bill.Reset()
                        Next
                        If Parking_fee_bill_counter = 0 Then
                            Log("All monthly parking fee bill are updated.")
                        End If
                    Else
                        Log("This homeowner association has no active owner whom will be billed with monthly parking fee.")
                    End If
                Else
                    Log("This homeowner association does not collect monthly parking fee.")
                End If
            End If
            'Parking Fee Bill ends

            'Officer Monthly Incentive Bill starts
            Call LoadDB("select * from " & TableName2 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "'", dt_kba_officer_incentive, connection)
            Log(" ")
            Log("... generating monthly officer incentive ...")
            If dt_kba_officer_incentive.Rows.Count > 0 Then
                ' The OMI flag in the settings row turns this section on. The amount comes from
                ' the settings row, so every officer gets the same incentive.
                If dt_kba_officer_incentive.Rows(0)("OMI").ToString = "Yes" Then
                    ' Only active units marked as officers qualify. Dues eligibility plays no part
                    ' in this section.
                    Call LoadDB("select * from " & TableName5 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Active='Yes' and Officer='Yes' order by Unit_Number", dt_monthly_officer_incentive, connection)
                    If dt_monthly_officer_incentive.Rows.Count > 0 Then
                        For i = 0 To dt_monthly_officer_incentive.Rows.Count - 1
                            Call LoadDB("select DATE_ADD(Previous_Month_Year_OMI, INTERVAL +1 MONTH) as present_officer_discount from " & TableName1 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(dt_monthly_officer_incentive.Rows(i)("Account_Number").ToString) & "'", dt_account_officer_incentive, connection)
                            ' The incentive month is tracked in Previous_Month_Year_OMI and
                            ' follows the same one-month-per-run rule as the other sections.
                            If DateTime.Compare(FirstDayOfMonth(CDate(dt_account_officer_incentive.Rows(0)("present_officer_discount").ToString)), DateTime.Now) <= 0 Then
                                Officer_incentive_counter = Officer_incentive_counter + 1
                                Call Button_Random_Click(sender, e)
                                Dim transaction As MySqlTransaction = connection.BeginTransaction()
                                ' The row goes into the same table as the bills but with the
                                ' status Unused rather than Unpaid. Its amount is
                                ' Officer_Monthly_Incentive taken unchanged from the settings row.
                                ExecuteNonQuery("insert into " & TableName & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Transaction_Type,Bill_Status,For_Month_Year) values ('" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "','" & MySqlHelper.EscapeString(dt_monthly_officer_incentive.Rows(i)("Unit_Number").ToString) & "','" & MySqlHelper.EscapeString(dt_monthly_officer_incentive.Rows(i)("Account_Number").ToString) & "','" & MySqlHelper.EscapeString(dt_monthly_officer_incentive.Rows(i)("First_Name").ToString) & "','" & MySqlHelper.EscapeString(dt_monthly_officer_incentive.Rows(i)("Last_Name").ToString) & "','" & DateTime.Now.ToString("yyyy-MM-dd") & "','" & CStr(CDec(dt_kba_officer_incentive.Rows(0)("Officer_Monthly_Incentive"))) & "','" & MySqlHelper.EscapeString(Textbox_Transaction_Reference_Number.Text) & "','Officer Monthly Incentive','Unused', '" & FirstDayOfMonth(dt_account_officer_incentive.Rows(0)("present_officer_discount").ToString).ToString("yyyy-MM-dd") & "')", connection)
                                Log("TRN " & Textbox_Transaction_Reference_Number.Text & " Monthly officer incentive of Unit No. " & dt_monthly_officer_incentive.Rows(i)("Unit_Number").ToString & " for month of " & FirstDayOfMonth(dt_account_officer_incentive.Rows(0)("present_officer_discount").ToString).ToString("yyyy-MM") & " amounting to " & CDec(dt_kba_officer_incentive.Rows(0)("Officer_Monthly_Incentive")).ToString & " is generated.")
                                Log1("TRN " & Textbox_Transaction_Reference_Number.Text & " Officer Incentive")
                                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID,Log_Date,Log) values ('" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox1_Log.Text) & "')", connection)
                                TextBox1_Log.Clear()
                                ' Advancing the OMI month inside the same transaction ensures that
                                ' an incentive row and its month update are committed together or
                                ' not at all.
                                ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_OMI='" & FirstDayOfMonth(dt_account_officer_incentive.Rows(0)("present_officer_discount").ToString).ToString("yyyy-MM-dd") & "' where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(dt_monthly_officer_incentive.Rows(i)("Account_Number").ToString) & "'", connection)
                                transaction.Commit()
                            End If
                            ' Reset lets the next officer's month be read into a fresh table.
                            dt_account_officer_incentive.Reset()
                        Next
                        If Officer_incentive_counter = 0 Then
                            Log("All monthly officer incentive are updated.")
                        End If
                    Else
                        Log("This homeowner association has no active officer.")
                    End If
                Else
                    Log("This homeowner association does not give officer monthly incentive.")
                End If
            End If
            'Officer Monthly Incentive Bill ends

            Log(" ")
            ' This line is reached only when all three sections finished without an exception.
            Log("... done ...")
        Catch ex As Exception
            ' The cursor is restored here because Exit Sub skips the reset at the end of the
            ' method.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            ' Closing the connection here also ends any transaction still open for the unit that
            ' failed.
            If connection.State = ConnectionState.Open Then connection.Close()
            ' Exit Sub still runs the Finally block, so the tables are disposed on both paths.
            Exit Sub
        Finally
            dt_monthly_bills.Dispose()
            dt_kba.Dispose()
            dt_units.Dispose()

            dt_monthly_parking_fee_bill.Dispose()
            dt_kba_parking.Dispose()
            dt_account_parking.Dispose()

            dt_monthly_officer_incentive.Dispose()
            dt_kba_officer_incentive.Dispose()
            dt_account_officer_incentive.Dispose()
            ' The connection is closed on the normal path too, so the next click reopens it on the
            ' first line inside the Try block.
            If connection.State = ConnectionState.Open Then connection.Close()
        End Try
        ' On success the cursor returns to default only after every section and the cleanup are
        ' complete.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Swaps the main log for the billing statement panel, clears its log and shows the sent and
    ''' remaining labels. It then unchecks every period choice and writes the steps the user must
    ''' follow.
    ''' </summary>
    Private Sub Email_BS_show()
        TextBox_Log.Visible = False
        Button_Send_BS.Visible = True
        TextBox_Log_Email_BS.Clear()
        TextBox_Log_Email_BS.Visible = True
        Label_ES.Visible = True
        Label_Sent.Visible = True
        Label_TSR.Visible = True
        Label_SR.Visible = True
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
        Log_Email_BS("To generate Billing Statement email, follow these steps:")
        Log_Email_BS(" 1. Select recepient unit or units in the datagridview above.")
        Log_Email_BS(" 2. Press the Send Billing Statement Email button below.")
    End Sub

    ''' <summary>
    ''' Hides every statement control, plus the memo send button and the cancel button, and brings
    ''' TextBox_Log back into view.
    ''' </summary>
    Private Sub Email_BS_hide()
        Button_Send_Memo.Visible = False
        TextBox_Log_Email_BS.Visible = False
        Label_TSR.Visible = False
        Label_SR.Visible = False
        Label_ES.Visible = False
        Label_Sent.Visible = False
        Label_Sending.Visible = False
        Button_Send_BS.Visible = False
        TextBox_Log.Visible = True
        Button_Cancel.Visible = False
    End Sub

    ''' <summary>
    ''' Shows the memo panel with empty subject, content and log boxes, along with the counter
    ''' labels shared with the statement panel. It unchecks every period choice and writes the memo
    ''' steps. Unlike Email_BS_show, it leaves TextBox_Log's visibility unchanged.
    ''' </summary>
    Private Sub Email_memo_show()
        Button_Send_Memo.Visible = True
        TextBox_Log_Memo.Visible = True
        TextBox_Log_Memo.Clear()
        Label_Subject.Visible = True
        TextBox_Subject.Visible = True
        TextBox_Subject.Clear()
        Label_Memo_Number.Visible = True
        TextBox_Memo_Number.Visible = True
        Label_Content.Visible = True
        TextBox_Content.Visible = True
        TextBox_Content.Clear()
        Label_Date.Visible = True
        TextBox_Date.Visible = True
        Label_ES.Visible = True
        Label_Sent.Visible = True
        Label_TSR.Visible = True
        Label_SR.Visible = True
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
        Log_Memo("To generate Memorandum email, follow these steps:")
        Log_Memo(" 1. Compose a memo using the subject and memo texboxes above.")
        Log_Memo(" 2. Select recepient unit or units in the datagridview above.")
        Log_Memo(" 3. Press the Send Memo Email button below.")
    End Sub

    ''' <summary>
    ''' Hides the memo controls and the cancel button and shows TextBox_Log. The shared counter
    ''' labels are left for Email_BS_hide to hide.
    ''' </summary>
    Private Sub Email_memo_hide()
        TextBox_Log_Memo.Visible = False
        Label_Subject.Visible = False
        TextBox_Subject.Visible = False
        Label_Memo_Number.Visible = False
        TextBox_Memo_Number.Visible = False
        Label_Content.Visible = False
        TextBox_Content.Visible = False
        Label_Date.Visible = False
        TextBox_Date.Visible = False
        Button_Send_Memo.Visible = False
        TextBox_Log.Visible = True
        Button_Cancel.Visible = False
    End Sub

    ''' <summary>
    ''' Signals cancellation through cts and reports it in both email logs. Nothing happens when cts
    ''' was never created.
    ''' </summary>
    Private Sub Button_Cancel_Click(sender As Object, e As EventArgs) Handles Button_Cancel.Click
        If Not cts Is Nothing Then
            cts.Cancel()
            ' Both logs get the message because this handler does not track which panel started
            ' the sending.
            Log_Email_BS("")
            Log_Email_BS("Sending cancelled.")
            Log_Memo("")
            Log_Memo("Sending cancelled.")
            Button_Cancel.Visible = False
            Label_Sending.Visible = False
            ' The billing statement panel gets its Send button back; the memo panel keeps its own.
            Button_Send_BS.Visible = TextBox_Log_Email_BS.Visible
        End If
    End Sub

End Class
