Imports EASendMail 'This is email-sending function starting namespace

Partial Public Class Billing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the manual-bill button. For whichever bill-type radio button is checked, it confirms
    ''' the amount with the user, then writes an "Unpaid" row to TableName and a timestamped log row
    ''' to TableName4. For the four monthly types (water, electricity, monthly dues, parking fee),
    ''' it compares the picked month with the account's last billed month, which is stored in
    ''' TableName1. Only a picked month at or after the next due month moves that stored month
    ''' forward; earlier months are inserted as back bills. The one-time membership and new-tenant
    ''' fees are gated by "Not Yet Billed"/"Billed" flags in TableName5 and TableName6. All queries
    ''' share one connection, which is opened here if closed and closed again in Finally.
    ''' </summary>
    Private Sub Button_Bill_Manual_Click(sender As Object, e As EventArgs) Handles Button_Bill_Manual.Click
        ' The wait cursor covers the database work, but each bill-type block resets it to the
        ' default before showing its confirmation dialog, so the cursor is never busy while a
        ' prompt waits for the user.
        Me.Cursor = Cursors.WaitCursor

        ' The *_billed_monthyear tables are only ever tested for row count, to tell an account
        ' that already has bills of that type from one that has none. The present_* and previous_*
        ' tables each hold one formatted month in Rows(0).
        Dim Water_billed_monthyear As New DataTable
        Dim present_billing_date_Water As New DataTable
        Dim previous_billing_date_Water As New DataTable
        Dim Electricity_billed_monthyear As New DataTable
        Dim present_billing_date_Electricity As New DataTable
        Dim previous_billing_date_Electricity As New DataTable
        Dim Monthly_Dues_billed_monthyear As New DataTable
        Dim present_billing_date_MD As New DataTable
        Dim previous_billing_date_MD As New DataTable
        Dim Parking_Fee_billed_monthyear As New DataTable
        Dim present_billing_date_PF As New DataTable
        Dim previous_billing_date_PF As New DataTable
        Dim Price_Setting As New DataTable
        Dim response As New DataTable
        Dim Bill_Details As New DataTable
        Dim Bill As New DataTable
        ' This exact text is stored in the Transaction_Type column and also used to filter the
        ' earlier-bills lookup. If the literal changes for new rows, older rows no longer match,
        ' and the account is treated as never billed for that type.
        Dim Transaction_Type As String
        Dim Membership_Fee_Bill_Status As New DataTable
        Dim New_Tenant_Fee_Bill_Status As New DataTable
        Dim Tenant_Account_Number_Bill_Status As New DataTable

        Try
            ' A ConnectionState of 0 is Closed. The connection is opened once for every query in
            ' this handler, and Finally closes it on every exit path.
            If connection.State = 0 Then
                connection.Open()
            End If

            ' Each bill type is a separate If rather than an ElseIf, so the blocks are tested in
            ' turn. A successful block unchecks its own radio button before the next block's test.
            If RadioButton_Water.Checked = True Then
                Transaction_Type = "Water bill"
                Me.Cursor = Cursors.Default
                ' The preview uses Val while the insert uses CDec, so the two can disagree. For
                ' "12a", Val gives 12 and the title shows "12.00", but CDec("12a") throws later
                ' and the Catch block reports it after the user has said Yes.
                Dim msgboxanswer = MessageBox.Show("will be billed to " & Textbox_First_Name.Text & " " & Textbox_Last_Name.Text & ". Please confirm.", "Amount: " & Format(Val(Textbox_Amount.Text), "0.00") & " as " & Transaction_Type, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If msgboxanswer = DialogResult.Yes Then
                    ' Returns one row per earlier water bill of this account. Only whether any row
                    ' exists matters, which picks between the two branches below.
                    LoadDB("Select DATE_FORMAT(For_Month_Year, '%Y-%m') as Water_billed_month_year from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "' and Transaction_Type='" & Transaction_Type & "'", Water_billed_monthyear, connection)
                    ' The next due month is computed in SQL as the stored month plus one, in the
                    ' same yyyy-MM form. For example, a stored 2024-12-01 yields "2025-01", so the
                    ' year rolls over without any work on the client.
                    LoadDB("select DATE_FORMAT(DATE_ADD(Previous_Month_Year_Water, INTERVAL +1 month), '%Y-%m') as present_billing_date_Water from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", present_billing_date_Water, connection)
                    ' Both this value and the picker are formatted as zero-padded yyyy-MM strings.
                    ' Plain string comparison then follows calendar order: "2024-03" < "2024-11"
                    ' holds because the characters are compared position by position.
                    LoadDB("select DATE_FORMAT(Previous_Month_Year_Water, '%Y-%m') as previous_billing_date_Water from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", previous_billing_date_Water, connection)

                    ' This branch handles accounts that already have at least one water bill. The
                    ' Else branch handles the first water bill for the account.
                    If Water_billed_monthyear.Rows.Count > 0 Then
                        ' The chosen bill month comes from the manual water picker, reduced to
                        ' year and month so that the day the user picked does not matter.
                        Dim Manual_Water_billYear_Month = DateTimePicker_Manual_Water.Value.ToString("yyyy-MM")
                        ' Rows(0) assumes that TableName1 has a row for this account. Without one,
                        ' an index error is raised and shown by the Catch block. A month before
                        ' the stored month counts as a back bill.
                        If Manual_Water_billYear_Month < previous_billing_date_Water.Rows(0)("previous_billing_date_Water").ToString Then
                            ' A back bill is inserted, but the account's stored month and meter
                            ' reading are left untouched. Transaction_Date is today, while
                            ' For_Month_Year comes from the picked month.
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,Water_Present_Meter_Reading,Water_Previous_Meter_Reading,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & TextBox_Present_Water_Reading.Text & "','" & TextBox_Previous_Water_Reading.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Water.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)

                            ' Builds the log text for this transaction from the reference number
                            ' and the bill type.
                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ' The log row takes its text from TextBox_Log, stamped with the
                            ' current date and time. Clearing the box right after keeps the next
                            ' log row from carrying this entry's text.
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                        ElseIf Manual_Water_billYear_Month > present_billing_date_Water.Rows(0)("present_billing_date_Water").ToString Or Manual_Water_billYear_Month = present_billing_date_Water.Rows(0)("present_billing_date_Water").ToString Then 'greater than $ higher value. This is like saying "bigger than seven" , equal or greater than 7
                            ' This branch runs when the picked month is at or after the next due
                            ' month. With a stored "2024-05", the next due month is "2024-06", so
                            ' picking "2024-06" or "2024-08" both land here. Picking "2024-05"
                            ' itself matches neither test in this branch and writes nothing.
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,Water_Present_Meter_Reading,Water_Previous_Meter_Reading,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & TextBox_Present_Water_Reading.Text & "','" & TextBox_Previous_Water_Reading.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Water.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)
                            ' Moves the stored month to the picked month. Picking "2024-08" makes
                            ' the next due month "2024-09", so a later pick of "2024-07" becomes a
                            ' back bill.
                            ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_Water='" & FirstDayOfMonth(DateTimePicker_Manual_Water.Value).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", connection)
                            ' The present reading typed for this bill becomes the account's stored
                            ' previous water reading.
                            ExecuteNonQuery("update " & TableName1 & " set Water_Previous_Meter_Reading='" & TextBox_Present_Water_Reading.Text & "' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                        End If
                    Else 'if walang w..rows
                        ' No water bill exists yet for this account, so the stored month is
                        ' treated as the starting month rather than as the last billed month.
                        Dim Manual_Water_billYear_Month = DateTimePicker_Manual_Water.Value.ToString("yyyy-MM")

                        ' Billing exactly the starting month inserts the bill and stores the
                        ' present reading. The month is not advanced, so the next due month stays
                        ' one after the start.
                        If Manual_Water_billYear_Month = previous_billing_date_Water.Rows(0)("previous_billing_date_Water").ToString Then
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,Water_Present_Meter_Reading,Water_Previous_Meter_Reading,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & TextBox_Present_Water_Reading.Text & "','" & TextBox_Previous_Water_Reading.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Water.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)
                            ExecuteNonQuery("update " & TableName1 & " set Water_Previous_Meter_Reading='" & TextBox_Present_Water_Reading.Text & "' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()

                        ElseIf Manual_Water_billYear_Month < previous_billing_date_Water.Rows(0)("previous_billing_date_Water").ToString Then
                            ' A month before the starting month is inserted as a back bill only,
                            ' with no change to the stored month or reading.
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,Water_Present_Meter_Reading,Water_Previous_Meter_Reading,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & TextBox_Present_Water_Reading.Text & "','" & TextBox_Previous_Water_Reading.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Water.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                        ElseIf Manual_Water_billYear_Month > present_billing_date_Water.Rows(0)("present_billing_date_Water").ToString Or Manual_Water_billYear_Month = present_billing_date_Water.Rows(0)("present_billing_date_Water").ToString Then
                            ' A month at or after the next due month, with no water history,
                            ' behaves like the forward case above. The bill is inserted and both
                            ' the stored month and the stored reading move to this bill.
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,Water_Present_Meter_Reading,Water_Previous_Meter_Reading,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & TextBox_Present_Water_Reading.Text & "','" & TextBox_Previous_Water_Reading.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Water.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)
                            ' Sets the stored water month to the picked month. This shifts the
                            ' window used by the next manual bill.
                            ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_Water='" & FirstDayOfMonth(DateTimePicker_Manual_Water.Value).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", connection)
                            ' Stores this bill's present reading as the previous reading for the
                            ' account's next water bill.
                            ExecuteNonQuery("update " & TableName1 & " set Water_Previous_Meter_Reading='" & TextBox_Present_Water_Reading.Text & "' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                        End If
                    End If

                    ' This block runs once the month branches finish, whichever of them matched.
                    Me.Cursor = Cursors.Default
                    MsgBox("New water bill record inserted successfully.", vbInformation, "AlbeLia®")
                    'only load again if bill is succesful
                    Billing_Load(sender, e)
                    ' Hides every bill group box and unchecks the radio button. The form then
                    ' returns to its starting layout, and the user has to choose a bill type
                    ' again.
                    GroupBox_Water_Bill.Visible = False
                    GroupBox_Electricity_Bill.Visible = False
                    GroupBox_MD.Visible = False
                    GroupBox_PF.Visible = False
                    GroupBox_Amount.Visible = False
                    RadioButton_Water.Checked = False
                ElseIf msgboxanswer = DialogResult.No Then
                    ' Answering No writes nothing and returns focus to the amount box, so the user
                    ' can correct the figure and click again.
                    Textbox_Amount.Focus()
                End If
            End If

            ' The electricity block follows the same month rules as the water block. It uses the
            ' Previous_Month_Year_Electricity column, the electricity meter columns and the
            ' electricity picker.
            If RadioButton_Electricity.Checked = True Then
                Transaction_Type = "Electricity bill"
                Me.Cursor = Cursors.Default
                ' The dialog title carries the amount and bill type, and the body names the
                ' customer. A No here leaves the form unchanged.
                Dim msgboxanswer = MessageBox.Show("will be billed to " & Textbox_First_Name.Text & " " & Textbox_Last_Name.Text & ". Please confirm.", "Amount: " & Format(Val(Textbox_Amount.Text), "0.00") & " as " & Transaction_Type, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If msgboxanswer = DialogResult.Yes Then
                    ' Only the row count of this lookup is used. The Transaction_Type filter must
                    ' match the literal set for this block, or earlier electricity bills are
                    ' missed.
                    LoadDB("Select DATE_FORMAT(For_Month_Year, '%Y-%m') as Electricity_billed_month_year from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "' and Transaction_Type='" & Transaction_Type & "'", Electricity_billed_monthyear, connection)
                    ' The next due month is the stored electricity month plus one. A stored
                    ' "2024-01" gives "2024-02".
                    LoadDB("select DATE_FORMAT(DATE_ADD(Previous_Month_Year_Electricity, INTERVAL +1 month), '%Y-%m') as present_billing_date_Electricity from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", present_billing_date_Electricity, connection)
                    LoadDB("select DATE_FORMAT(Previous_Month_Year_Electricity, '%Y-%m') as previous_billing_date_Electricity from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", previous_billing_date_Electricity, connection)

                    ' Accounts with earlier electricity bills take this branch; first-time
                    ' electricity billing takes the Else branch.
                    If Electricity_billed_monthyear.Rows.Count > 0 Then
                        Dim Manual_Electricity_billYear_Month = DateTimePicker_Manual_Electricity.Value.ToString("yyyy-MM")
                        ' An earlier month than the stored one is a back bill. Rows(0) needs the
                        ' account's TableName1 row to exist.
                        If Manual_Electricity_billYear_Month < previous_billing_date_Electricity.Rows(0)("previous_billing_date_Electricity").ToString Then
                            ' A back bill records both readings as typed, but it does not touch
                            ' the stored month or the stored electricity reading.
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,Electricity_Present_Meter_Reading,Electricity_Previous_Meter_Reading,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & TextBox_Present_Electricity_Reading.Text & "','" & TextBox_Previous_Electricity_Reading.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Electricity.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                        ElseIf Manual_Electricity_billYear_Month > present_billing_date_Electricity.Rows(0)("present_billing_date_Electricity").ToString Or Manual_Electricity_billYear_Month = present_billing_date_Electricity.Rows(0)("present_billing_date_Electricity").ToString Then 'greater than $ higher value. This is like saying "bigger than seven" , equal or greater than 7
                            ' This branch covers months at or after the next due month. A stored
                            ' "2024-03" accepts "2024-04" and later; "2024-03" itself falls
                            ' through both tests.
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,Electricity_Present_Meter_Reading,Electricity_Previous_Meter_Reading,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & TextBox_Present_Electricity_Reading.Text & "','" & TextBox_Previous_Electricity_Reading.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Electricity.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)
                            ' Advancing the stored month here is what makes the next forward bill
                            ' expect the following month.
                            ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_Electricity='" & FirstDayOfMonth(DateTimePicker_Manual_Electricity.Value).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", connection)
                            ' This bill's present electricity reading is kept as the account's
                            ' previous reading for the next bill.
                            ExecuteNonQuery("update " & TableName1 & " set Electricity_Previous_Meter_Reading='" & TextBox_Present_Electricity_Reading.Text & "' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                        End If
                    Else 'if walang e..rows
                        ' There is no electricity history for this account, so the stored month
                        ' acts as the starting month.
                        Dim Manual_Electricity_billYear_Month = DateTimePicker_Manual_Electricity.Value.ToString("yyyy-MM")

                        ' Billing the starting month stores the reading but keeps the month,
                        ' matching the water rule.
                        If Manual_Electricity_billYear_Month = previous_billing_date_Electricity.Rows(0)("previous_billing_date_Electricity").ToString Then
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,Electricity_Present_Meter_Reading,Electricity_Previous_Meter_Reading,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & TextBox_Present_Electricity_Reading.Text & "','" & TextBox_Previous_Electricity_Reading.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Electricity.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)
                            ' Only the reading changes here. Previous_Month_Year_Electricity keeps
                            ' its starting value.
                            ExecuteNonQuery("update " & TableName1 & " set Electricity_Previous_Meter_Reading='" & TextBox_Present_Electricity_Reading.Text & "' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()

                        ElseIf Manual_Electricity_billYear_Month < previous_billing_date_Electricity.Rows(0)("previous_billing_date_Electricity").ToString Then
                            ' Months before the start are inserted as back bills without changing
                            ' any stored value.
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,Electricity_Present_Meter_Reading,Electricity_Previous_Meter_Reading,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & TextBox_Present_Electricity_Reading.Text & "','" & TextBox_Previous_Electricity_Reading.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Electricity.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                        ElseIf Manual_Electricity_billYear_Month > present_billing_date_Electricity.Rows(0)("present_billing_date_Electricity").ToString Or Manual_Electricity_billYear_Month = present_billing_date_Electricity.Rows(0)("present_billing_date_Electricity").ToString Then
                            ' A forward month with no history is inserted, and the account's month
                            ' and reading are then both updated below.
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,Electricity_Present_Meter_Reading,Electricity_Previous_Meter_Reading,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & TextBox_Present_Electricity_Reading.Text & "','" & TextBox_Previous_Electricity_Reading.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Electricity.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)
                            ' The stored electricity month becomes the picked month.
                            ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_Electricity='" & FirstDayOfMonth(DateTimePicker_Manual_Electricity.Value).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", connection)
                            ExecuteNonQuery("update " & TableName1 & " set Electricity_Previous_Meter_Reading='" & TextBox_Present_Electricity_Reading.Text & "' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                        End If
                    End If

                    Me.Cursor = Cursors.Default
                    ' The success message and the form reset follow the month branches, as in the
                    ' water block.
                    MsgBox("New Electricity bill record inserted successfully.", vbInformation, "AlbeLia®")
                    'only load again if bill is succesful
                    Billing_Load(sender, e)
                    GroupBox_Water_Bill.Visible = False
                    GroupBox_Electricity_Bill.Visible = False
                    GroupBox_MD.Visible = False
                    GroupBox_PF.Visible = False
                    GroupBox_Amount.Visible = False
                    RadioButton_Electricity.Checked = False
                ElseIf msgboxanswer = DialogResult.No Then
                    Textbox_Amount.Focus()
                End If
            End If

            ' Monthly dues carry no meter readings. The insert therefore omits the reading
            ' columns, and only the stored month is tracked.
            If RadioButton_Monthly_Dues.Checked = True Then
                Transaction_Type = "Monthly Dues bill"
                Me.Cursor = Cursors.Default
                ' The confirmation shows the amount with two decimals through Format(Val(...)),
                ' which turns non-numeric text into 0.00.
                Dim msgboxanswer = MessageBox.Show("will be billed to " & Textbox_First_Name.Text & " " & Textbox_Last_Name.Text & ". Please confirm.", "Amount: " & Format(Val(Textbox_Amount.Text), "0.00") & " as " & Transaction_Type, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If msgboxanswer = DialogResult.Yes Then
                    ' Only the row count matters. It separates accounts that already have monthly
                    ' dues bills from those that have none.
                    LoadDB("Select DATE_FORMAT(For_Month_Year, '%Y-%m') as Monthly_Dues_billed_month_year from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "' and Transaction_Type='" & Transaction_Type & "'", Monthly_Dues_billed_monthyear, connection)
                    ' The column alias here is present_billing_date_Monthly_Dues, not the variable
                    ' name present_billing_date_MD. The Rows(0) lookups below must use this alias.
                    LoadDB("select DATE_FORMAT(DATE_ADD(Previous_Month_Year_MD, INTERVAL +1 month), '%Y-%m') as present_billing_date_Monthly_Dues from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", present_billing_date_MD, connection)
                    ' The stored month comes back under the alias
                    ' previous_billing_date_Monthly_Dues, in yyyy-MM form for string comparison.
                    LoadDB("select DATE_FORMAT(Previous_Month_Year_MD, '%Y-%m') as previous_billing_date_Monthly_Dues from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", previous_billing_date_MD, connection)

                    If Monthly_Dues_billed_monthyear.Rows.Count > 0 Then
                        Dim Manual_Monthly_Dues_billYear_Month = DateTimePicker_Manual_Monthly_Dues.Value.ToString("yyyy-MM")
                        ' A month before the stored monthly dues month is inserted as a back bill
                        ' and leaves the stored month as it is.
                        If Manual_Monthly_Dues_billYear_Month < previous_billing_date_MD.Rows(0)("previous_billing_date_Monthly_Dues").ToString Then
                            ' Unlike the water and electricity inserts, this insert has no reading
                            ' columns. For_Month_Year still comes from the picked month.
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Monthly_Dues.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                        ElseIf Manual_Monthly_Dues_billYear_Month > present_billing_date_MD.Rows(0)("present_billing_date_Monthly_Dues").ToString Or Manual_Monthly_Dues_billYear_Month = present_billing_date_MD.Rows(0)("present_billing_date_Monthly_Dues").ToString Then 'greater than $ higher value. This is like saying "bigger than seven" , equal or greater than 7
                            ' For a month at or after the stored month plus one, the dues bill is
                            ' inserted and the stored month then advances.
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Monthly_Dues.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)
                            ' Advancing Previous_Month_Year_MD is the only tracker update for
                            ' dues, since they have no reading to carry forward.
                            ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_MD='" & FirstDayOfMonth(DateTimePicker_Manual_Monthly_Dues.Value).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                        End If
                    Else 'if walang monthly dues..rows
                        ' There is no monthly dues history, so the stored month is the starting
                        ' month.
                        Dim Manual_Monthly_Dues_billYear_Month = DateTimePicker_Manual_Monthly_Dues.Value.ToString("yyyy-MM")

                        ' Billing the starting month inserts the bill and makes no update at all.
                        ' Unlike water and electricity, dues have no reading to store.
                        If Manual_Monthly_Dues_billYear_Month = previous_billing_date_MD.Rows(0)("previous_billing_date_Monthly_Dues").ToString Then
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Monthly_Dues.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                        ElseIf Manual_Monthly_Dues_billYear_Month < previous_billing_date_MD.Rows(0)("previous_billing_date_Monthly_Dues").ToString Then
                            ' A month before the starting month becomes a back bill with no
                            ' tracker change.
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Monthly_Dues.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                        ElseIf Manual_Monthly_Dues_billYear_Month > present_billing_date_MD.Rows(0)("present_billing_date_Monthly_Dues").ToString Or Manual_Monthly_Dues_billYear_Month = present_billing_date_MD.Rows(0)("present_billing_date_Monthly_Dues").ToString Then
                            ' A forward month with no history is inserted, and the stored dues
                            ' month then moves to it.
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Monthly_Dues.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)
                            ' After this update, the next due month for dues is one after the
                            ' month just billed.
                            ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_MD='" & FirstDayOfMonth(DateTimePicker_Manual_Monthly_Dues.Value).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                        End If
                    End If

                    Me.Cursor = Cursors.Default
                    MsgBox("New monthly dues bill record inserted successfully.", vbInformation, "AlbeLia®")
                    ' The form's load handler runs again after a successful dues bill, and then
                    ' the group boxes are hidden.
                    Billing_Load(sender, e)
                    GroupBox_Water_Bill.Visible = False
                    GroupBox_Electricity_Bill.Visible = False
                    GroupBox_MD.Visible = False
                    GroupBox_PF.Visible = False
                    GroupBox_Amount.Visible = False
                    RadioButton_Monthly_Dues.Checked = False
                ElseIf msgboxanswer = DialogResult.No Then
                    Textbox_Amount.Focus()
                End If
            End If

            ' The parking fee block follows the monthly dues rules: no readings, and only
            ' Previous_Month_Year_PF is tracked.
            If RadioButton_Parking_Fee.Checked = True Then
                Transaction_Type = "Parking Fee bill"
                Me.Cursor = Cursors.Default
                Dim msgboxanswer = MessageBox.Show("will be billed to " & Textbox_First_Name.Text & " " & Textbox_Last_Name.Text & ". Please confirm.", "Amount: " & Format(Val(Textbox_Amount.Text), "0.00") & " as " & Transaction_Type, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If msgboxanswer = DialogResult.Yes Then
                    ' Earlier parking fee bills are found by matching this block's exact
                    ' Transaction_Type text.
                    LoadDB("Select DATE_FORMAT(For_Month_Year, '%Y-%m') as Parking_Fee_billed_month_year from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "' and Transaction_Type='" & Transaction_Type & "'", Parking_Fee_billed_monthyear, connection)
                    ' The alias present_billing_date_Parking_Fee is what the Rows(0) lookups below
                    ' read, whatever the variable is named.
                    LoadDB("select DATE_FORMAT(DATE_ADD(Previous_Month_Year_PF, INTERVAL +1 month), '%Y-%m') as present_billing_date_Parking_Fee from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", present_billing_date_PF, connection)
                    LoadDB("select DATE_FORMAT(Previous_Month_Year_PF, '%Y-%m') as previous_billing_date_Parking_Fee from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", previous_billing_date_PF, connection)

                    If Parking_Fee_billed_monthyear.Rows.Count > 0 Then
                        Dim Manual_Parking_Fee_billYear_Month = DateTimePicker_Manual_Parking_Fee.Value.ToString("yyyy-MM")
                        ' A month before the stored parking month is inserted without changing the
                        ' stored month.
                        If Manual_Parking_Fee_billYear_Month < previous_billing_date_PF.Rows(0)("previous_billing_date_Parking_Fee").ToString Then
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Parking_Fee.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                        ElseIf Manual_Parking_Fee_billYear_Month > present_billing_date_PF.Rows(0)("present_billing_date_Parking_Fee").ToString Or Manual_Parking_Fee_billYear_Month = present_billing_date_PF.Rows(0)("present_billing_date_Parking_Fee").ToString Then 'greater than $ higher value. This is like saying "bigger than seven" , equal or greater than 7
                            ' This branch covers months at or after the next due month. A stored
                            ' "2024-10" accepts "2024-11" onward; the year rollover is handled by
                            ' DATE_ADD in the query.
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Parking_Fee.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)
                            ' The stored parking month becomes the picked month, so the following
                            ' forward bill expects the month after it.
                            ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_PF='" & FirstDayOfMonth(DateTimePicker_Manual_Parking_Fee.Value).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                        End If
                    Else 'if walang parking fee..rows
                        ' There is no parking fee history, so the stored month is the starting
                        ' month.
                        Dim Manual_Parking_Fee_billYear_Month = DateTimePicker_Manual_Parking_Fee.Value.ToString("yyyy-MM")

                        ' Billing the starting month only inserts the bill; the stored month stays
                        ' as it is.
                        If Manual_Parking_Fee_billYear_Month = previous_billing_date_PF.Rows(0)("previous_billing_date_Parking_Fee").ToString Then
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Parking_Fee.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()

                        ElseIf Manual_Parking_Fee_billYear_Month < previous_billing_date_PF.Rows(0)("previous_billing_date_Parking_Fee").ToString Then
                            ' A month before the start is inserted as a back bill.
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Parking_Fee.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                        ElseIf Manual_Parking_Fee_billYear_Month > present_billing_date_PF.Rows(0)("present_billing_date_Parking_Fee").ToString Or Manual_Parking_Fee_billYear_Month = present_billing_date_PF.Rows(0)("present_billing_date_Parking_Fee").ToString Then
                            ' A forward month with no history is inserted, and the stored parking
                            ' month is then advanced.
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,For_Month_Year,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & FirstDayOfMonth(DateTimePicker_Manual_Parking_Fee.Value).ToString("yyyy-MM-dd") & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)
                            ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_PF='" & FirstDayOfMonth(DateTimePicker_Manual_Parking_Fee.Value).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                        End If
                    End If

                    Me.Cursor = Cursors.Default
                    ' Reaching this point means the user confirmed a parking fee bill; the message
                    ' and reset follow.
                    MsgBox("New parking fee bill record inserted successfully.", vbInformation, "AlbeLia®")
                    Billing_Load(sender, e)
                    GroupBox_Water_Bill.Visible = False
                    GroupBox_Electricity_Bill.Visible = False
                    GroupBox_MD.Visible = False
                    GroupBox_PF.Visible = False
                    GroupBox_Amount.Visible = False
                    RadioButton_Parking_Fee.Checked = False
                ElseIf msgboxanswer = DialogResult.No Then
                    Textbox_Amount.Focus()
                End If
            End If

            ' The membership fee is billed at most once per account. The flag is read before any
            ' prompt, so an account already billed never sees the confirmation dialog.
            If RadioButton_Membership_Fee.Checked = True Then
                Transaction_Type = "Membership Fee bill"
                Me.Cursor = Cursors.Default
                'once-button bill, will only bill once
                'a different transaction type (New tenant) has the same button checker but since all transaction fee is only for one one_time_pay button, there was no need to have another button.
                'heavy but worth it.
                LoadDB("select Membership_Fee from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "'", Membership_Fee_Bill_Status, connection)

                ' Rows(0) requires the account to have a row in TableName5. Only the exact strings
                ' "Not Yet Billed" and "Billed" are handled; any other value makes this block do
                ' nothing.
                If Membership_Fee_Bill_Status.Rows(0)("Membership_Fee").ToString = "Not Yet Billed" Then
                    ' The confirmation appears only after the flag shows the fee is still
                    ' unbilled.
                    Dim msgboxanswer = MessageBox.Show("will be billed to " & Textbox_First_Name.Text & " " & Textbox_Last_Name.Text & ". Please confirm.", "Amount: " & Format(Val(Textbox_Amount.Text), "0.00") & " as " & Transaction_Type, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If msgboxanswer = DialogResult.Yes Then
                        ' One-time fees have no For_Month_Year, so this insert omits that column.
                        ExecuteNonQuery("insert into " & TableName & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)
                        ' The flag is set to "Billed" only on rows whose Status is 'Present
                        ' Owner'. The lookup above reads the first row for the account without
                        ' filtering on Status.
                        ExecuteNonQuery("update " & TableName5 & " set Membership_Fee='Billed' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Account_Number.Text & "' and Status='Present Owner'", connection)

                        Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                        ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                        TextBox_Log.Clear()

                        Me.Cursor = Cursors.Default
                        MsgBox("New membership fee bill record inserted successfully.", vbInformation, "AlbeLia®")
                        ' The form reloads after the membership fee is billed, and then the layout
                        ' is reset.
                        Billing_Load(sender, e)
                        GroupBox_Water_Bill.Visible = False
                        GroupBox_Electricity_Bill.Visible = False
                        GroupBox_MD.Visible = False
                        GroupBox_PF.Visible = False
                        GroupBox_Amount.Visible = False
                        RadioButton_Membership_Fee.Checked = False
                    ElseIf msgboxanswer = DialogResult.No Then
                        Textbox_Amount.Focus()
                    End If
                ElseIf Membership_Fee_Bill_Status.Rows(0)("Membership_Fee").ToString = "Billed" Then
                    ' An account already flagged as billed is refused with a message, and the form
                    ' is reset.
                    Me.Cursor = Cursors.Default
                    MsgBox("This particular account was already billed with one-time Membership Fee.", vbInformation, "AlbeLia®")
                    Billing_Load(sender, e)
                    GroupBox_Water_Bill.Visible = False
                    GroupBox_Electricity_Bill.Visible = False
                    GroupBox_MD.Visible = False
                    GroupBox_PF.Visible = False
                    GroupBox_Amount.Visible = False
                    RadioButton_Membership_Fee.Checked = False
                    ' Exit Sub inside Try still runs Finally, so the connection is closed. It also
                    ' skips every bill-type block after this one.
                    Exit Sub
                End If
            End If

            ' The new-tenant fee is checked per unit in TableName6: first whether the unit has a
            ' tenant account, then whether the present tenant has already been billed.
            If RadioButton_New_Tenant_Fee.Checked = True Then
                Transaction_Type = "New Tenant Fee bill"
                Me.Cursor = Cursors.Default

                ' Rows(0) below assumes TableName6 has at least one row for this unit. With no
                ' rows, an index error goes to the Catch block.
                LoadDB("select Tenant_Account_Number from " & TableName6 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & Label_Unit_Number.Text & "'", Tenant_Account_Number_Bill_Status, connection)
                ' A non-null Tenant_Account_Number means the unit has a tenant record. A null
                ' value goes to the "no tenant record" message in the Else branch.
                If Not IsDBNull(Tenant_Account_Number_Bill_Status.Rows(0)("Tenant_Account_Number")) = True Then

                    ' Only the row with Status 'Present Tenant' is read. Flags kept for earlier
                    ' tenants of the same unit do not affect this check.
                    LoadDB("select * from " & TableName6 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & Label_Unit_Number.Text & "' and Status='Present Tenant'", New_Tenant_Fee_Bill_Status, connection)

                    ' As with the membership fee, only the exact strings "Not Yet Billed" and
                    ' "Billed" lead anywhere.
                    If New_Tenant_Fee_Bill_Status.Rows(0)("New_Tenant_Fee").ToString = "Not Yet Billed" Then
                        Dim msgboxanswer = MessageBox.Show("will be billed to " & Textbox_First_Name.Text & " " & Textbox_Last_Name.Text & ". Please confirm.", "Amount: " & Format(Val(Textbox_Amount.Text), "0.00") & " as " & Transaction_Type, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If msgboxanswer = DialogResult.Yes Then
                            ' The bill row uses the account and name shown on the form, while the
                            ' flag update below is keyed by unit number.
                            ExecuteNonQuery("insert into " & TableName & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)
                            ' The flag is set on the same Present Tenant row that was read. A
                            ' later tenant is expected to start with its own flag.
                            ExecuteNonQuery("update " & TableName6 & " set New_Tenant_Fee='Billed' where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & Label_Unit_Number.Text & "' and Status='Present Tenant'", connection)

                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()

                            Me.Cursor = Cursors.Default
                            MsgBox("New tenant fee bill record inserted successfully.", vbInformation, "AlbeLia®")
                            ' After a successful new-tenant bill, the form reloads and the group
                            ' boxes are hidden.
                            Billing_Load(sender, e)
                            GroupBox_Water_Bill.Visible = False
                            GroupBox_Electricity_Bill.Visible = False
                            GroupBox_MD.Visible = False
                            GroupBox_PF.Visible = False
                            GroupBox_Amount.Visible = False

                        ElseIf msgboxanswer = DialogResult.No Then
                            ' Declining leaves the flag at "Not Yet Billed", so the fee can still
                            ' be billed on a later click.
                            Textbox_Amount.Focus()
                        End If
                    ElseIf New_Tenant_Fee_Bill_Status.Rows(0)("New_Tenant_Fee").ToString = "Billed" Then
                        Me.Cursor = Cursors.Default
                        ' A present tenant already flagged as billed is refused with a message,
                        ' and the form is reset.
                        MsgBox("The present tenant of this particular account was already billed with New Tenant Fee.", vbInformation, "AlbeLia®")
                        Billing_Load(sender, e)
                        GroupBox_Water_Bill.Visible = False
                        GroupBox_Electricity_Bill.Visible = False
                        GroupBox_MD.Visible = False
                        GroupBox_PF.Visible = False
                        GroupBox_Amount.Visible = False
                        RadioButton_New_Tenant_Fee.Checked = False
                        ' Leaving here still runs Finally and skips the later bill-type blocks.
                        Exit Sub
                    End If
                Else
                    ' This branch handles a unit whose Tenant_Account_Number is null: nothing is
                    ' billed and the form is reset.
                    Me.Cursor = Cursors.Default
                    MsgBox("This particular unit has no tenant record yet.", vbInformation, "AlbeLia®")
                    Billing_Load(sender, e)
                    GroupBox_Water_Bill.Visible = False
                    GroupBox_Electricity_Bill.Visible = False
                    GroupBox_MD.Visible = False
                    GroupBox_PF.Visible = False
                    GroupBox_Amount.Visible = False
                    RadioButton_New_Tenant_Fee.Checked = False
                    ' Exit Sub still runs Finally, so the connection is closed.
                    Exit Sub
                End If
            End If

            ' The water connection fee has no flag or month check, so each confirmed click inserts
            ' another bill row.
            If RadioButton_Water_Connection_Fee.Checked = True Then
                Transaction_Type = "Water Connection Fee bill"
                Me.Cursor = Cursors.Default
                Dim msgboxanswer = MessageBox.Show("will be billed to " & Textbox_First_Name.Text & " " & Textbox_Last_Name.Text & ". Please confirm.", "Amount: " & Format(Val(Textbox_Amount.Text), "0.00") & " as " & Transaction_Type, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If msgboxanswer = DialogResult.Yes Then
                    ' As with the other one-time fees, no For_Month_Year or reading columns are
                    ' written; the row carries the form's amount, reference and remarks.
                    ExecuteNonQuery("insert into " & TableName & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)

                    Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                    TextBox_Log.Clear()

                    Me.Cursor = Cursors.Default
                    MsgBox("New water connection fee bill record inserted successfully.", vbInformation, "AlbeLia®")
                    ' The form's load handler runs again before the layout is reset.
                    Billing_Load(sender, e)
                    GroupBox_Water_Bill.Visible = False
                    GroupBox_Electricity_Bill.Visible = False
                    GroupBox_MD.Visible = False
                    GroupBox_PF.Visible = False
                    GroupBox_Amount.Visible = False
                    RadioButton_Water_Connection_Fee.Checked = False
                ElseIf msgboxanswer = DialogResult.No Then
                    Textbox_Amount.Focus()
                End If
            End If

            ' The electricity connection fee has no gate, like the water connection fee; every
            ' confirmed click adds a row.
            If RadioButton_Electricity_Connection_Fee.Checked = True Then
                Transaction_Type = "Electricity Connection Fee bill"
                Me.Cursor = Cursors.Default
                Dim msgboxanswer = MessageBox.Show("will be billed to " & Textbox_First_Name.Text & " " & Textbox_Last_Name.Text & ". Please confirm.", "Amount: " & Format(Val(Textbox_Amount.Text), "0.00") & " as " & Transaction_Type, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If msgboxanswer = DialogResult.Yes Then
                    ' Same column set as the water connection fee; only the Transaction_Type text
                    ' differs.
                    ExecuteNonQuery("insert into " & TableName & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Remarks,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Textbox_Amount.Text) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Textbox_Remarks.Text & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)

                    Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                    TextBox_Log.Clear()

                    Me.Cursor = Cursors.Default
                    MsgBox("New electricity connection fee bill record inserted successfully.", vbInformation, "AlbeLia®")
                    ' The form reloads after the insert, and then the bill groups are hidden.
                    Billing_Load(sender, e)
                    GroupBox_Water_Bill.Visible = False
                    GroupBox_Electricity_Bill.Visible = False
                    GroupBox_MD.Visible = False
                    GroupBox_PF.Visible = False
                    GroupBox_Amount.Visible = False
                    RadioButton_Electricity_Connection_Fee.Checked = False
                ElseIf msgboxanswer = DialogResult.No Then
                    Textbox_Amount.Focus()
                End If
            End If

            ' An "Others" bill requires a description in TextBox_Particulars before anything else
            ' happens.
            If RadioButton_Others.Checked = True Then
                ' In VB string comparison an empty box equals Nothing, so a blank particulars box
                ' also triggers the prompt.
                If TextBox_Particulars.Text = Nothing Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please specify what is this particular bill for.", vbQuestion, "AlbeLia®")
                    TextBox_Particulars.Focus()
                Else
                    ' The Transaction_Type is set only once the particulars check passes.
                    Transaction_Type = "Others bill"
                    Me.Cursor = Cursors.Default
                    Dim msgboxanswer = MessageBox.Show("will be billed to " & Textbox_First_Name.Text & " " & Textbox_Last_Name.Text & ". Please confirm.", "Amount: " & Format(Val(Textbox_Amount.Text), "0.00") & " as " & Transaction_Type, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If msgboxanswer = DialogResult.Yes Then
                        ' The amount text is copied and trimmed before conversion. The preview in
                        ' the dialog still used the untrimmed text through Val.
                        Dim Others_Report_Column_Amount As String = Textbox_Amount.Text
                        ' Trailing periods are removed, so "150." becomes "150" and "150.." also
                        ' becomes "150" before CDec.
                        Others_Report_Column_Amount = Others_Report_Column_Amount.TrimEnd("."c)
                        ' This insert stores the description in the Particulars column and has no
                        ' Remarks column, unlike the other bill types.
                        ExecuteNonQuery("insert into " & TableName & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Particulars,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & Textbox_Account_Number.Text & "','" & Textbox_First_Name.Text & "','" & Textbox_Last_Name.Text & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(Others_Report_Column_Amount) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & TextBox_Particulars.Text & "','" & Transaction_Type & "','" & "Unpaid" & "')", connection)

                        Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & Transaction_Type.ToString)
                        ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                        TextBox_Log.Clear()

                        Me.Cursor = Cursors.Default
                        MsgBox("New others bill record inserted successfully.", vbInformation, "AlbeLia®")
                        ' The form reloads, and the particulars box is cleared below so the next
                        ' "Others" bill starts blank.
                        Billing_Load(sender, e)
                        GroupBox_Water_Bill.Visible = False
                        GroupBox_Electricity_Bill.Visible = False
                        GroupBox_MD.Visible = False
                        GroupBox_PF.Visible = False
                        GroupBox_Amount.Visible = False
                        TextBox_Particulars.Clear()
                        RadioButton_Others.Checked = False
                    ElseIf msgboxanswer = DialogResult.No Then
                        Textbox_Amount.Focus()
                    End If
                End If
            End If


        Catch ex As Exception
            ' Any exception above lands here: a failed query, a missing Rows(0), or a CDec of
            ' non-numeric text. Rows already written before the failure stay written.
            Me.Cursor = Cursors.Default
            ' The exception text is shown together with a hint about the internet connection.
            MsgBox(ex.Message & " " & "Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            ' The connection is closed here, and Finally calls Close again; calling Close on a
            ' closed connection raises no error.
            connection.Close()
            ' Exit Sub still runs Finally before the handler returns.
            Exit Sub
        Finally
            ' Finally runs on normal completion, on every Exit Sub and after the Catch block,
            ' disposing the listed tables.
            present_billing_date_Water.Dispose()
            present_billing_date_Electricity.Dispose()
            Price_Setting.Dispose()
            Bill.Dispose()
            Membership_Fee_Bill_Status.Dispose()
            New_Tenant_Fee_Bill_Status.Dispose()
            Tenant_Account_Number_Bill_Status.Dispose()
            ' Closing here pairs with the open at the start, so the next click starts from a
            ' closed connection and reopens it.
            connection.Close()
        End Try
        ' Reached only when no Exit Sub ran, to leave the default cursor after a normal pass.
        Me.Cursor = Cursors.Default

    End Sub 'muubrahan

End Class
