' Handlers for the bill-type radio buttons on the Billing form prepare the form for one kind of
' manual bill: water, electricity, electricity connection fee or monthly dues. Each handler opens
' the shared form-level connection if it is closed. It reads the account's row from TableName5 to
' check that it is active, then fills the matching group box and amount field from TableName1
' (previous readings and months), TableName (existing bill transactions) and TableName2 (rates),
' all filtered by My.Settings.KB_ID. The handlers hide group boxes that belong to other bill
' types, and each one closes the connection in its Finally block. Any query or conversion failure
' shows the exception message and leaves the form as it was at that point.
Imports MySql.Data.MySqlClient

Partial Public Class Billing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on both check and uncheck. On check, for an active account, it shows the water group
    ''' box with the previous reading, the previous billed month, the month to bill next and the
    ''' water rate. On uncheck it only hides that box.
    ''' </summary>
    Private Sub RadioButton_Water_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Water.CheckedChanged
        Me.Cursor = Cursors.WaitCursor
        ' These tables are created before the Try so that the Finally block can dispose every one
        ' of them, whichever branch ran or failed.
        Dim dt_UM As DataTable = New DataTable
        Dim dt_UM2_status As DataTable = New DataTable
        Dim dt_UM3_PW_PER As DataTable = New DataTable
        Dim dt_UM3_PW As DataTable = New DataTable
        Dim dt_UM3_PW_CUR As DataTable = New DataTable
        Dim dt_RS As DataTable = New DataTable
        Dim dt_BT As DataTable = New DataTable


        ' These controls are shown and the compute button is disabled on every toggle, including
        ' an uncheck, before the database is touched.
        Textbox_Remarks.Visible = True
        Label_Remarks.Visible = True
        Label_Amount.Visible = True
        Textbox_Amount.Visible = True
        Button_Cancel.Visible = True
        Button_Compute_Water.Enabled = False

        Try
            ' The connection is shared with the other handlers and is only opened when closed, so
            ' an already open connection is reused. The Finally block always closes it again.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            ' CheckedChanged also fires when the button loses its check, so the database work is
            ' limited to the checked state.
            If RadioButton_Water.Checked = True Then
                ' The account number is passed through MySqlHelper.EscapeString and placed inside
                ' single quotes. If no row matches, Rows(0) throws, and the Catch reports it.
                LoadDB("Select * from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt_UM2_status, connection)
                Dim status As String
                status = dt_UM2_status.Rows(0)("Active").ToString
                ' Only the exact text "Yes" counts as active; any other value, including an empty
                ' one, takes the inactive branch.
                If status = "Yes" Then
                    GroupBox_Electricity_Bill.Visible = False
                    GroupBox_Water_Bill.Enabled = True
                    GroupBox_Water_Bill.Visible = True
                    GroupBox_MD.Visible = False
                    GroupBox_PF.Visible = False
                    GroupBox_Amount.Visible = False
                    ' Clearing both edit checkboxes and the present reading, consumption and
                    ' amount fields starts each selection from a blank entry.
                    CheckBox_Edit_Prev_Water.Checked = False
                    CheckBox_Edit_BM_Water.Checked = False
                    GroupBox_Water_Bill.Text = "Water Bill Details:"
                    TextBox_Present_Water_Reading.Enabled = True

                    Textbox_Amount.Text = String.Empty
                    TextBox_Consumption_Water.Text = String.Empty
                    TextBox_Present_Water_Reading.Text = String.Empty
                    LoadDB("select Water_Previous_Meter_Reading from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt_UM3_PW_PER, connection)

                    ' The value is converted implicitly to Integer. A NULL reading or a
                    ' non-integral value makes the conversion throw, which aborts the load through
                    ' the Catch.
                    Dim previous_reading_POWER As Integer = dt_UM3_PW_PER.Rows(0)("Water_Previous_Meter_Reading")
                    TextBox_Previous_Water_Reading.Text = previous_reading_POWER.ToString

                    ' The previous month is formatted as year-month text. The next query adds one
                    ' month in SQL, so a December month rolls into January of the following year
                    ' without any date arithmetic in VB.
                    LoadDB("select DATE_FORMAT(Previous_Month_Year_Water, '%Y-%m') as previous_billing_date_Water from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt_UM3_PW, connection)

                    LoadDB("select DATE_FORMAT(DATE_ADD(Previous_Month_Year_Water, INTERVAL +1 month), '%Y-%m') as present_billing_date_Water from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt_UM3_PW_CUR, connection)

                    ' Only the row count of this query is used: any existing water bill
                    ' transaction for the account selects the first branch.
                    LoadDB("select DATE_FORMAT(For_Month_Year, '%Y-%m') as Water_billed_month_year from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "' and Transaction_Type='Water bill'", dt_BT, connection)
                    If dt_BT.Rows.Count > 0 Then
                        ' With bill history present, the previous month comes from TableName1.
                        ' CDate reads the year-month text as the first day of that month for the
                        ' picker.
                        TextBox_Billing_Previous_Water.Text = dt_UM3_PW.Rows(0)("previous_billing_date_Water").ToString
                        DateTimePicker_Manual_Water.Format = DateTimePickerFormat.Custom
                        DateTimePicker_Manual_Water.CustomFormat = "yyyy-MM"
                        DateTimePicker_Manual_Water.Value = CDate(dt_UM3_PW_CUR.Rows(0)("present_billing_date_Water").ToString)
                    Else
                        ' With no water bill on record, the previous reading shown is replaced by
                        ' the account's initial meter reading from TableName5, overwriting the
                        ' value set just above.
                        LoadDB("select * from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "'and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt_UM, connection)
                        TextBox_Previous_Water_Reading.Text = dt_UM.Rows(0)("Initial_Water_Meter_Reading").ToString
                        TextBox_Billing_Previous_Water.Text = "no record"
                        DateTimePicker_Manual_Water.Format = DateTimePickerFormat.Custom
                        DateTimePicker_Manual_Water.CustomFormat = "yyyy-MM"
                        ' Formatting Now as year-month and parsing it back drops the day and time,
                        ' so the picker lands on the first day of the current month.
                        DateTimePicker_Manual_Water.Value = CDate(DateTime.Now.ToString("yyyy-MM"))
                    End If
                    ' The rate is taken from the first TableName2 row for this KB_ID; an empty
                    ' result throws into the Catch.
                    LoadDB("select Water_Rate from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_RS, connection)
                    TextBox_Rate_Water.Text = dt_RS.Rows(0)("Water_Rate").ToString
                Else
                    ' The cursor is reset before the dialog so the wait cursor is not left showing
                    ' while the message is open. The group boxes keep whatever state they had.
                    Me.Cursor = Cursors.Default
                    MsgBox("This particular account is no longer active.", MsgBoxStyle.Information, "AlbeLia®")
                End If
                ' Reached for both active and inactive accounts, so the amount box is read-only
                ' after any checked selection of water.
                Textbox_Amount.Enabled = False
            Else
                GroupBox_Water_Bill.Visible = False
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            ' Exit Sub inside the Catch still runs the Finally block, so the tables are disposed
            ' and the connection closed. It skips the cursor reset after End Try, which the Catch
            ' has already done.
            Exit Sub
        Finally
            dt_UM.Dispose()
            dt_UM2_status.Dispose()
            dt_UM3_PW_PER.Dispose()
            dt_UM3_PW.Dispose()
            dt_UM3_PW_CUR.Dispose()
            dt_RS.Dispose()
            dt_BT.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Mirrors the water handler field for field, using the electricity columns, the "Electricity
    ''' bill" transaction type and the electricity controls. The same branching applies: bill
    ''' history present versus initial meter reading, and check versus uncheck.
    ''' </summary>
    Private Sub RadioButton_Electricity_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Electricity.CheckedChanged
        Me.Cursor = Cursors.WaitCursor
        Dim dt_UM As DataTable = New DataTable
        Dim dt_UM2_status As DataTable = New DataTable
        Dim dt_UM3_PP_PER As DataTable = New DataTable
        Dim dt_UM3_PP As DataTable = New DataTable
        Dim dt_UM3_PP_CUR As DataTable = New DataTable
        Dim dt_RS As DataTable = New DataTable
        Dim dt_BT As DataTable = New DataTable

        Textbox_Remarks.Visible = True
        Label_Remarks.Visible = True
        Label_Amount.Visible = True
        Textbox_Amount.Visible = True
        Button_Cancel.Visible = True
        Button_Compute_Electricity.Enabled = False

        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            If RadioButton_Electricity.Checked = True Then
                LoadDB("Select * from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt_UM2_status, connection)
                Dim status As String
                status = dt_UM2_status.Rows(0)("Active").ToString
                If status = "Yes" Then
                    GroupBox_Water_Bill.Visible = False
                    GroupBox_Electricity_Bill.Enabled = True
                    GroupBox_Electricity_Bill.Visible = True
                    GroupBox_MD.Visible = False
                    GroupBox_PF.Visible = False
                    GroupBox_Amount.Visible = False
                    CheckBox_Edit_Prev_Electricity.Checked = False
                    CheckBox_Edit_BM_Electricity.Checked = False
                    GroupBox_Electricity_Bill.Text = "Electricity Bill Details:"
                    TextBox_Present_Electricity_Reading.Enabled = True
                    Textbox_Amount.Text = String.Empty
                    TextBox_Consumption_Electricity.Text = String.Empty
                    TextBox_Present_Electricity_Reading.Text = String.Empty
                    LoadDB("select Electricity_Previous_Meter_Reading from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt_UM3_PP_PER, connection)

                    ' The previous electricity reading goes through the same implicit Integer
                    ' conversion, so a NULL or fractional value ends in the Catch.
                    Dim previous_reading_POWER As Integer = dt_UM3_PP_PER.Rows(0)("Electricity_Previous_Meter_Reading")
                    TextBox_Previous_Electricity_Reading.Text = previous_reading_POWER.ToString

                    LoadDB("select DATE_FORMAT(Previous_Month_Year_Electricity, '%Y-%m') as previous_billing_date_Electricity from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt_UM3_PP, connection)

                    LoadDB("select DATE_FORMAT(DATE_ADD(Previous_Month_Year_Electricity, INTERVAL +1 month), '%Y-%m') as present_billing_date_Electricity from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt_UM3_PP_CUR, connection)

                    LoadDB("select DATE_FORMAT(For_Month_Year, '%Y-%m') as Electricity_billed_month_year from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "' and Transaction_Type='Electricity bill'", dt_BT, connection)
                    If dt_BT.Rows.Count > 0 Then
                        ' Previous month text and next month date both come from
                        ' Previous_Month_Year_Electricity in TableName1; the transaction query
                        ' above only decides which branch runs.
                        TextBox_Billing_Previous_Electricity.Text = dt_UM3_PP.Rows(0)("previous_billing_date_Electricity").ToString
                        DateTimePicker_Manual_Electricity.Format = DateTimePickerFormat.Custom
                        DateTimePicker_Manual_Electricity.CustomFormat = "yyyy-MM"
                        DateTimePicker_Manual_Electricity.Value = CDate(dt_UM3_PP_CUR.Rows(0)("present_billing_date_Electricity").ToString)
                    Else
                        ' The fallback re-reads the account row from TableName5 to get
                        ' Initial_Electricity_Meter_Reading when no electricity bill exists yet.
                        LoadDB("select * from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "'and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt_UM, connection)
                        TextBox_Previous_Electricity_Reading.Text = dt_UM.Rows(0)("Initial_Electricity_Meter_Reading").ToString
                        TextBox_Billing_Previous_Electricity.Text = "no record"
                        DateTimePicker_Manual_Electricity.Format = DateTimePickerFormat.Custom
                        DateTimePicker_Manual_Electricity.CustomFormat = "yyyy-MM"
                        DateTimePicker_Manual_Electricity.Value = CDate(DateTime.Now.ToString("yyyy-MM"))
                    End If
                    ' The electricity rate is read from the first TableName2 row for this KB_ID.
                    LoadDB("select Electricity_Rate from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_RS, connection)
                    TextBox_Rate_Electricity.Text = dt_RS.Rows(0)("Electricity_Rate").ToString
                Else
                    Me.Cursor = Cursors.Default
                    MsgBox("This particular account is no longer active.", MsgBoxStyle.Information, "AlbeLia®")
                End If
                ' Set for active and inactive accounts alike, so the amount box stays read-only
                ' once the button is checked.
                Textbox_Amount.Enabled = False
            Else
                GroupBox_Electricity_Bill.Visible = False
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt_UM.Dispose()
            dt_UM2_status.Dispose()
            dt_UM3_PP_PER.Dispose()
            dt_UM3_PP.Dispose()
            dt_UM3_PP_CUR.Dispose()
            dt_RS.Dispose()
            dt_BT.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Prepares a one-off connection fee bill. It fills the read-only amount with the fee
    ''' configured in TableName2 and sets the manual bill button as the form's default button.
    ''' </summary>
    Private Sub RadioButton_Electricity_Connection_Fee_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Electricity_Connection_Fee.CheckedChanged
        Me.Cursor = Cursors.WaitCursor
        ' These group boxes are hidden and the manual bill controls shown on every toggle,
        ' including when the button loses its check.
        GroupBox_Water_Bill.Visible = False
        GroupBox_Electricity_Bill.Visible = False
        GroupBox_PF.Visible = False
        GroupBox_MD.Visible = False
        Textbox_Remarks.Visible = True
        Label_Remarks.Visible = True
        Button_Bill_Manual.Visible = True
        Label_Amount.Visible = True
        Textbox_Amount.Visible = True
        Button_Cancel.Visible = True

        Dim dt_RT As DataTable = New DataTable
        Dim dt_UM As DataTable = New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            ' Unlike the meter handlers, there is no uncheck branch here, so the amount group box
            ' is left visible when another option is chosen.
            If RadioButton_Electricity_Connection_Fee.Checked = True Then
                LoadDB("Select * from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt_UM, connection)
                Dim status As String
                status = dt_UM.Rows(0)("Active").ToString
                If status = "Yes" Then
                    ' The fee comes from the first TableName2 row for this KB_ID and is placed in
                    ' the amount box, which is disabled so it cannot be edited.
                    LoadDB("select Electricity_Connection_Fee from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_RT, connection)
                    Textbox_Amount.Enabled = False
                    Textbox_Amount.Text = dt_RT.Rows(0)("Electricity_Connection_Fee").ToString
                    GroupBox_Amount.Visible = True
                    GroupBox_Amount.Enabled = True
                    GroupBox_Amount.Text = "Electricity Connection Fee bill"
                    Label_Minimum.Visible = False
                Else
                    Me.Cursor = Cursors.Default
                    MsgBox("This particular account is no longer active.", MsgBoxStyle.Information, "AlbeLia®")
                End If
            End If
            ' Button_Bill_Manual was made visible at the top, so this assigns the Enter-key
            ' default on every toggle, checked or not.
            If Button_Bill_Manual.Visible = True Then
                Me.AcceptButton = Button_Bill_Manual
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt_RT.Dispose()
            dt_UM.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Prepares a manual monthly dues bill. The account must be active and flagged for monthly
    ''' dues, and the user must confirm manual entry in a Yes/No prompt. The picker then shows
    ''' either the month after the last billed month, or the stored previous month with a computed
    ''' amount when no dues bill exists yet.
    ''' </summary>
    Private Sub RadioButton_Monthly_Dues_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Monthly_Dues.CheckedChanged
        Me.Cursor = Cursors.WaitCursor
        ' The amount is cleared and locked up front. In the path with existing bill history it
        ' stays empty, because only the no-record path fills it.
        Textbox_Amount.Enabled = False
        Textbox_Amount.Text = String.Empty
        Textbox_Remarks.Visible = True
        Label_Remarks.Visible = True
        Label_Amount.Visible = True
        Textbox_Amount.Visible = True
        Button_Cancel.Visible = True
        Dim dt_UM1_MD_status As DataTable = New DataTable
        Dim dt_UM3_MD_latestbilledmonth As DataTable = New DataTable
        Dim dt_RT_MDrate As DataTable = New DataTable
        Dim dt_UM3_MD_billingmonth As DataTable = New DataTable

        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            If RadioButton_Monthly_Dues.Checked = True Then
                LoadDB("Select * from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt_UM1_MD_status, connection)
                Dim status, status_monthly_bill As String
                status = dt_UM1_MD_status.Rows(0)("Active").ToString
                If status = "Yes" Then
                    ' The Bill_Monthly_Dues flag on the same TableName5 row is a second gate.
                    ' Anything other than "Yes" shows the Unit Management message instead.
                    status_monthly_bill = dt_UM1_MD_status.Rows(0)("Bill_Monthly_Dues").ToString
                    If status_monthly_bill = "Yes" Then
                        Dim message As Integer
                        ' The dialog result is stored in an Integer and compared to DialogResult
                        ' values. Closing the box another way matches neither branch and leaves
                        ' the form unchanged.
                        message = MessageBox.Show("Monthly Dues bills are monthly recurring bills which can also be one-click-generated for all active homeowner using the DASHBOARD GENERATE button.", "Do you want to manually encode Monthly Dues bills?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If message = DialogResult.Yes Then
                            LoadDB("select DATE_FORMAT(For_Month_Year, '%Y-%m') as MD_billed_month_year from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "' and Transaction_Type='Monthly Dues bill'", dt_UM3_MD_latestbilledmonth, connection)
                            LoadDB("select Monthly_Dues,Monthly_Dues_Fixed_Amount from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_RT_MDrate, connection)
                            ' present_billing_monthMD is not formatted in SQL, so it comes back as
                            ' a date value and is round-tripped through ToString and CDate.
                            ' previous_billing_monthMD comes back as year-month-day text.
                            LoadDB("select DATE_ADD(Previous_Month_Year_MD, INTERVAL +1 MONTH) as present_billing_monthMD, DATE_FORMAT(Previous_Month_Year_MD,'%Y-%m-%d') as previous_billing_monthMD from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt_UM3_MD_billingmonth, connection)
                            ' As in the meter handlers, only the row count matters: any earlier
                            ' Monthly Dues bill transaction selects this branch.
                            If dt_UM3_MD_latestbilledmonth.Rows.Count > 0 Then 'There is an existing Monthly Dues bill record already
                                GroupBox_Water_Bill.Visible = False
                                GroupBox_Electricity_Bill.Visible = False
                                GroupBox_PF.Visible = False
                                GroupBox_MD.Visible = True
                                GroupBox_MD.Enabled = True
                                GroupBox_Amount.Enabled = True
                                GroupBox_Amount.Visible = True
                                GroupBox_Amount.Text = "Monthly Dues bill"
                                Label_Minimum.Visible = False
                                DateTimePicker_Manual_Monthly_Dues.Format = DateTimePickerFormat.Custom
                                DateTimePicker_Manual_Monthly_Dues.CustomFormat = "yyyy-MM"
                                ' With history, the picker moves one month past
                                ' Previous_Month_Year_MD, which is the next month due.
                                DateTimePicker_Manual_Monthly_Dues.Value = CDate(dt_UM3_MD_billingmonth.Rows(0)("present_billing_monthMD").ToString)
                            Else 'no record of existing past MD
                                GroupBox_Water_Bill.Visible = False
                                GroupBox_Electricity_Bill.Visible = False
                                GroupBox_PF.Visible = False
                                GroupBox_MD.Visible = True
                                GroupBox_MD.Enabled = True
                                GroupBox_Amount.Enabled = True
                                GroupBox_Amount.Visible = True
                                GroupBox_Amount.Text = "Monthly Dues bill"
                                DateTimePicker_Manual_Monthly_Dues.Format = DateTimePickerFormat.Custom
                                DateTimePicker_Manual_Monthly_Dues.CustomFormat = "yyyy-MM"
                                ' Without history, the picker shows Previous_Month_Year_MD itself
                                ' and is enabled so the user can choose the starting month.
                                DateTimePicker_Manual_Monthly_Dues.Value = CDate(dt_UM3_MD_billingmonth.Rows(0)("previous_billing_monthMD").ToString)
                                DateTimePicker_Manual_Monthly_Dues.Enabled = True
                                Textbox_Amount.Enabled = False
                                ' The fixed-amount flag selects the formula. With "Yes" the dues
                                ' equal Monthly_Dues. With "No" they are Monthly_Dues times the
                                ' account's Unit_Area, for example 25 × 40 = 1000. Any other flag
                                ' value leaves the amount empty.
                                If dt_RT_MDrate.Rows(0)("Monthly_Dues_Fixed_Amount").ToString = "Yes" Then 'Rate is a fixed amount
                                    Dim monthly_dues_amount As Decimal = CDec(dt_RT_MDrate.Rows(0)("Monthly_Dues"))
                                    Textbox_Amount.Text = monthly_dues_amount.ToString
                                ElseIf dt_RT_MDrate.Rows(0)("Monthly_Dues_Fixed_Amount").ToString = "No" Then 'Rate is dependent on variable unit area
                                    ' CDec throws on a NULL rate or area, which sends the whole
                                    ' load to the Catch.
                                    Dim monthly_dues_amount As Decimal = CDec(dt_RT_MDrate.Rows(0)("Monthly_Dues")) * CDec(dt_UM1_MD_status.Rows(0)("Unit_Area"))
                                    Textbox_Amount.Text = monthly_dues_amount.ToString
                                End If
                            End If
                        ElseIf message = DialogResult.No Then
                            ' Unchecking here raises this handler again. That nested call sees
                            ' Checked False, skips the queries and closes the connection in its
                            ' Finally before control returns to hide the group boxes.
                            RadioButton_Monthly_Dues.Checked = False
                            Textbox_Amount.Enabled = False
                            GroupBox_Water_Bill.Visible = False
                            GroupBox_Electricity_Bill.Visible = False
                            GroupBox_PF.Visible = False
                            GroupBox_MD.Visible = False
                            GroupBox_Amount.Visible = False
                        End If
                    Else
                        Me.Cursor = Cursors.Default
                        ' Shown when the account is active but excluded from recurring bills;
                        ' nothing on the form is changed.
                        MsgBox("This particular account is set not to be billed with Monthly Recurring Bills. To change this, go to Unit Management and select Yes.", MsgBoxStyle.Information, "AlbeLia®")
                    End If
                Else
                    Me.Cursor = Cursors.Default
                    MsgBox("This particular account is no longer active.", MsgBoxStyle.Information, "AlbeLia®")
                End If
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            ' Every table created here except dt_UM3_MD_billingmonth is disposed, and the
            ' connection is closed whichever path was taken.
            dt_UM1_MD_status.Dispose()
            dt_UM3_MD_latestbilledmonth.Dispose()
            dt_RT_MDrate.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub
End Class
