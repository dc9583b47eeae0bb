' Builds two plain-text reports for the Generate form from the rows ticked in
' DataGridView_Generate: an owner profile for each unit, and a summary of unpaid bills for each
' account over a chosen date range. Both click handlers follow the same path. They clear
' TextBox_Log, open the shared connection if it is closed, and read the current KB_ID record for
' the header. They then walk every grid row, query the database through LoadDB for each ticked
' one, and write lines through Log. Both compare the count of unticked rows with the count of all
' rows to detect an empty selection, and both dispose their DataTables and close the connection in
' Finally, so each click opens and closes the connection itself.
Imports Microsoft.VisualBasic.FileIO
Imports MySql.Data.MySqlClient

Partial Public Class Generate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enables the export button only while the log holds text. Both generate handlers clear
    ''' TextBox_Log before writing and clear it again when nothing is ticked, so an empty report
    ''' leaves the button disabled.
    ''' </summary>
    Private Sub TextBox_Log_TextChanged(sender As Object, e As EventArgs) Handles TextBox_Log.TextChanged
        If TextBox_Log.Text = String.Empty Then
            Button_Export_To_Notepad.Enabled = False
        Else
            Button_Export_To_Notepad.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Writes one profile block per owner record for each ticked unit. Optional lines depend on
    ''' "Yes" flags in the current KB_ID record, and a summary of counts is appended when
    ''' CheckBox_Select_All is ticked.
    ''' </summary>
    Private Sub Button_Generate_HOP_Click(sender As Object, e As EventArgs) Handles Button_Generate_Owner.Click

        ' The wait cursor stays until an exit path sets it back; the no-selection check, the Catch
        ' block and the normal end each reset it.
        Cursor = Cursors.WaitCursor

        Text = "Generate (AlbeLia®) - Owner Profile"

        TextBox_To_Notepad.Text = "Owner Profile"

        Button_Export_To_Notepad.Visible = True

        Email_BS_hide()
        Email_memo_hide()

        ' The profile uses no date filter, so every date range option is unticked. As a result,
        ' the collectibles button refuses to run until a range is picked again.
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

        ' All six tables are disposed in Finally, on both the normal path and the error path.
        Dim dt As New Data.DataTable
        Dim dt_appointment As New Data.DataTable
        Dim dt_officer As New Data.DataTable
        Dim dt_active As New Data.DataTable
        Dim dt_KB As New Data.DataTable
        Dim dt_OMI As New Data.DataTable

        ' count tallies unticked grid rows and i tallies all grid rows. Both start at zero, so
        ' comparing them after the loop tells whether anything was ticked.
        Dim count As Integer
        Dim i As Integer = 0

        Dim unit_number As String

        TextBox_Log.Clear()

        ' TextBox_Unit_Number_Temp remembers the unit number of the last ticked row handled.
        ' Clearing it here makes the first ticked row pass the unit comparison below, unless that
        ' row's unit number is itself empty.
        TextBox_Unit_Number_Temp.Clear()

        Try

            ' Opens only when closed, because Open on an already open connection would throw;
            ' Finally closes it on every exit.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            'selection of current KB:
            LoadDB("Select * from " + TableName2 + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "'", dt_KB, connection)

            ' The header comes from the first row of the KB_ID record. If no row matches, Rows(0)
            ' throws and the Catch block shows the message instead.
            Log(dt_KB.Rows(0).Item("HOA_Name").ToString)
            Log("Owner's Profile")
            Log(" ")
            Log("As of " + Date.Now.ToString)

            ' Every grid row is visited, ticked or not, so that i counts them all.
            For Each row As DataGridViewRow In DataGridView_Generate.Rows

                If row.Cells("Selected").Value = True Then

                    unit_number = Convert.ToString(row.Cells("Unit_Number").Value)

                    ' Consecutive ticked rows with the same unit number produce one profile,
                    ' because the stored number changes only on ticked rows. For example, ticked
                    ' rows for units A, A, B print A once and B once, while A, B, A print A twice.
                    If unit_number <> TextBox_Unit_Number_Temp.Text Then

                        TextBox_Unit_Number_Temp.Text = unit_number

                        'selection of specific appointment having the equivalent unit number:
                        LoadDB("select * from " + TableName5 + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Unit_Number='" + MySqlHelper.EscapeString(unit_number) + "' and Account_Number is not null", dt_appointment, connection)

                        ' Reloaded for each new unit. The flags in its first row decide which
                        ' optional lines appear, and the summary after the loop reads it too, so
                        ' that summary needs at least one unit to have reached this query.
                        LoadDB("select * from " + TableName2 + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "'", dt_OMI, connection)

                        ' Only owner records with a non-null Account_Number are returned, and a
                        ' unit with several such records gets one block for each.
                        If dt_appointment.Rows.Count > 0 Then

                            For j As Integer = 0 To dt_appointment.Rows.Count - 1

                                Log("-----------------------------------------------------------------")

                                ' The number of vbTab characters differs per label so the values
                                ' line up in one column in a tab-stopped viewer; longer labels get
                                ' fewer tabs.
                                Log("Unit Number:" + vbTab + vbTab + vbTab + dt_appointment.Rows(j).Item("Unit_Number").ToString)
                                Log("Account Name:" + vbTab + vbTab + vbTab + dt_appointment.Rows(j).Item("Last_Name").ToString + ", " + dt_appointment.Rows(j).Item("First_Name").ToString)
                                Log("Account Number: " + vbTab + vbTab + vbTab + dt_appointment.Rows(j).Item("Account_Number").ToString)
                                Log("Owner Since:" + vbTab + vbTab + vbTab + dt_appointment.Rows(j).Item("Owner_Date_Started").ToString)
                                Log("Status:" + vbTab + vbTab + vbTab + vbTab + dt_appointment.Rows(j).Item("Status").ToString)
                                Log("Unit Location:" + vbTab + vbTab + vbTab + dt_appointment.Rows(j).Item("Unit_Location").ToString)
                                Log("Unit Area (in square meter):" + vbTab + vbTab + dt_appointment.Rows(j).Item("Unit_Area").ToString)
                                Log("Mobile Number:" + vbTab + vbTab + vbTab + dt_appointment.Rows(j).Item("Mobile_Phone").ToString)
                                Log("Email Address:" + vbTab + vbTab + vbTab + dt_appointment.Rows(j).Item("Email_Address").ToString)
                                Log("Membership Fee:" + vbTab + vbTab + vbTab + dt_appointment.Rows(j).Item("Membership_Fee").ToString)

                                ' Each optional line is written only when the matching column of
                                ' the KB_ID record holds exactly "Yes". Any other value, including
                                ' an empty one, omits the line.
                                If dt_OMI.Rows(0).Item("Water_Bill").ToString = "Yes" Then
                                    Log("Water Meter Serial Number:" + vbTab + vbTab + dt_appointment.Rows(j).Item("Water_Meter_Serial_Number").ToString)
                                End If

                                If dt_OMI.Rows(0).Item("Electricity_Bill").ToString = "Yes" Then
                                    Log("Electricity Meter Serial Number:" + vbTab + dt_appointment.Rows(j).Item("Electricity_Meter_Serial_Number").ToString)
                                End If

                                If dt_OMI.Rows(0).Item("Parking_Bill").ToString = "Yes" Then
                                    Log("No. of vehicles enrolled for Pay Parking:" + vbTab + dt_appointment.Rows(j).Item("Vehicles").ToString)
                                End If

                                If dt_OMI.Rows(0).Item("Monthly_Dues_Bill").ToString = "Yes" Then
                                    Log("Bill Monthly Dues:" + vbTab + vbTab + vbTab + dt_appointment.Rows(j).Item("Bill_Monthly_Dues").ToString)
                                End If

                                If dt_OMI.Rows(0).Item("OMI").ToString = "Yes" Then
                                    Log("Officer:" + vbTab + vbTab + vbTab + vbTab + dt_appointment.Rows(j).Item("Officer").ToString)
                                End If

                                Log("Active Account:" + vbTab + vbTab + vbTab + dt_appointment.Rows(j).Item("Active").ToString)

                                Log("-----------------------------------------------------------------")
                                Log(" ")
                            Next

                        End If


                    End If


                Else

                    ' Unticked rows only add to count; they neither update the stored unit number
                    ' nor query anything.
                    count += 1

                End If


                i += 1

                ' Reset removes the rows and columns of dt_appointment after every grid row. The
                ' next unit's query then starts from an empty table instead of adding to the
                ' previous unit's rows.
                dt_appointment.Reset()

            Next


            ' Equal counts mean no row was ticked. For example, 5 rows all unticked give i = 5 and
            ' count = 5, so the header already written is cleared and the user is prompted. An
            ' empty grid gives 0 and 0 and also prompts.
            If i = count Then

                TextBox_Log.Clear()

                Cursor = Cursors.Default

                MsgBox("Select an account by ticking the corresponding checkbox in SELECTED column of the datagridview.", vbInformation + vbOKOnly, "AlbeLia®")

            End If

            ' The summary counts come from whole-table queries for the current KB_ID, not from the
            ' ticked rows, so they stay the same whatever was selected.
            If CheckBox_Select_All.Checked = True Then

                'selection of all appointments sorted by unit number:
                LoadDB("Select * from " + TableName5 + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Account_Number Is Not null order by Unit_Number", dt, connection)

                'selection of all active appointment sorted by unit number:
                LoadDB("Select * from " + TableName5 + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Active = 'Yes'", dt_active, connection)

                '' selection of all appointment as officer irrespective of their activation status sorted by unit number:
                LoadDB("select * from " + TableName5 + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Officer = 'Yes'", dt_officer, connection)

                Log("-----------------------------------------------------------------")
                Log("-----------------------------------------------------------------")
                Log("Summary:")
                Log("Total Number of Accounts:" + vbTab + vbTab + dt.Rows.Count.ToString)
                ' dt_active is filtered only on Active = 'Yes', without the Account_Number
                ' condition used for dt, so the two totals count different sets of rows.
                Log("Total Number of Active Accounts:" + vbTab + dt_active.Rows.Count.ToString)
                ' The officer total appears under the same "Yes" flag that controls the per-owner
                ' Officer line, read from the dt_OMI row loaded inside the loop.
                If dt_OMI.Rows(0).Item("OMI").ToString = "Yes" Then
                    Log("Total Number of Officers:" + vbTab + vbTab + dt_officer.Rows.Count.ToString)
                End If


            End If

        Catch ex As Exception

            Cursor = Cursors.Default

            ' Any failure lands here, whether from a query or from reading a row that is not
            ' there. The cursor is reset first so it does not stay busy behind the message box.
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", vbExclamation + vbOKOnly, "AlbeLia®")

            connection.Close()

            ' Exit Sub still runs Finally, so the tables are disposed and the connection is closed
            ' after this.
            Exit Sub

        Finally

            dt.Dispose()
            dt_appointment.Dispose()
            dt_officer.Dispose()
            dt_active.Dispose()
            dt_KB.Dispose()
            dt_OMI.Dispose()

            connection.Close()

        End Try

        ' Reached only on the normal path; the error path resets the cursor in Catch.
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' For each ticked account, lists its unpaid bills in the chosen date range and subtracts the
    ''' sum of its unused advance payments. The result for each account is added to a grand total
    ''' across all ticked accounts.
    ''' </summary>
    Private Sub Button_Generate_Collectibles_Click(sender As Object, e As EventArgs) Handles Button_Generate_Collectibles.Click

        Cursor = Cursors.WaitCursor

        ' At least one date range option must be ticked. This check runs before the log is
        ' cleared, so a refusal leaves the previous report on screen.
        If RadioButton_Today.Checked = False _
            And RadioButton_Yesterday.Checked = False _
                And RadioButton_This_Week.Checked = False _
                And RadioButton_Last_Week.Checked = False _
                    And RadioButton_This_Month.Checked = False _
                        And RadioButton_Last_Month.Checked = False _
                            And RadioButton_This_Year.Checked = False _
                                And RadioButton_Last_Year.Checked = False _
                                    And RadioButton_FTVB.Checked = False _
                                        And RadioButton_Manual.Checked = False Then

            Cursor = Cursors.Default

            MsgBox("Please select a DATE RANGE FILTER.", vbExclamation + vbOKOnly, "AlbeLia®")

            Exit Sub

        End If

        Me.Text = "Generate (AlbeLia®) - Collectibles Summary"

        TextBox_To_Notepad.Text = "Collectibles Summary"

        Button_Export_To_Notepad.Visible = True

        Email_BS_hide()
        Email_memo_hide()

        ' All three tables are disposed in Finally, including when the manual date check or an
        ' error leaves early.
        Dim dt As New Data.DataTable
        Dim dt_KB As New Data.DataTable
        Dim dt_ledger As New Data.DataTable

        ' period starts empty and is filled by the option checks below. It is only header text;
        ' the SQL conditions are built separately from the same options.
        Dim period As String = ""
        Dim count As Integer
        ' total_collectibles starts at zero and accumulates across all ticked accounts.
        Dim total_collectibles As Decimal

        TextBox_Log.Clear()


        Try

            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If


            'selection of current KB:
            LoadDB("Select * from " + TableName2 + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "'", dt_KB, connection)


            ' These checks are independent Ifs, so if more than one option were ticked, the last
            ' one in this order would decide the header text.
            If RadioButton_Today.Checked = True Then
                period = "within today (" + this_day + ")"
            End If

            If RadioButton_Yesterday.Checked = True Then
                period = "within yesterday (" + yesterday + ")"
            End If

            If RadioButton_This_Week.Checked = True Then
                period = "from " + start_of_this_week + " to " + end_of_this_week
            End If

            If RadioButton_Last_Week.Checked = True Then
                period = "from " + start_of_last_week + " to " + end_of_last_week
            End If

            If RadioButton_This_Month.Checked = True Then
                period = "from " + start_of_this_month + " to " + end_of_this_month
            End If

            If RadioButton_Last_Month.Checked = True Then
                period = "from " + start_of_last_month + " to " + end_of_last_month
            End If

            If RadioButton_This_Year.Checked = True Then
                period = "from " + start_of_this_year + " to " + end_of_this_year
            End If

            If RadioButton_Last_Year.Checked = True Then
                period = "from " + start_of_last_year + " to " + end_of_last_year
            End If

            ' This option applies no date condition, so the header states the current time instead
            ' of a range.
            If RadioButton_FTVB.Checked = True Then
                period = "as of " + Date.Now.ToString
            End If

            If RadioButton_Manual.Checked = True Then

                ' Manual dates are formatted as yyyy-MM-dd, the same form used in the manual-range
                ' query below.
                period = "from " + DateTimePicker_Start.Value.ToString("yyyy-MM-dd") + " to " + DateTimePicker_End.Value.ToString("yyyy-MM-dd")

                ' Only the date parts are compared, so an end time earlier than the start time on
                ' the same day is accepted.
                If DateTimePicker_End.Value.Date < DateTimePicker_Start.Value.Date Then

                    Cursor = Cursors.Default

                    MsgBox("Warning! The TO date is earlier than the FROM date in DATE RANGE FILTER.", vbInformation + vbOKOnly, "AlbeLia®")

                    ' Leaving here still runs Finally. The log was cleared above and nothing has
                    ' been written yet, so the export button stays disabled.
                    Exit Sub

                End If

            End If

            Dim account_number As String
            Dim last_name As String
            Dim first_name As String
            Dim unit_number As String

            ' Sum of the account's rows with Transaction_Type 'Advance Payment' and Bill_Status
            ' 'Unused', recomputed for each ticked row.
            Dim advance_payment As Decimal

            Dim total_amount_due As Decimal
            ' total_cost is zeroed for each account before use, so it ends up equal to that
            ' account's total_amount_due; the running sum is kept in total_collectibles.
            Dim total_cost As Decimal

            Dim i As Integer

            Log(dt_KB.Rows(0).Item("HOA_Name").ToString)
            Log("Summary of Collectibles")
            Log(" ")
            Log("Period: " + period)
            Log(" ")

            ' As in the owner profile, i counts every grid row and count counts the unticked ones.
            For Each row As DataGridViewRow In DataGridView_Generate.Rows 'datagrid

                ' Account details come from the grid cells of the ticked row. They are used for
                ' display and for the Account_Number condition.
                If row.Cells("Selected").Value = True Then

                    account_number = Convert.ToString(row.Cells("Account_Number").Value)
                    last_name = Convert.ToString(row.Cells("Last_name").Value)
                    first_name = Convert.ToString(row.Cells("First_Name").Value)
                    unit_number = Convert.ToString(row.Cells("Unit_Number").Value)

                    ' Each of these queries returns only 'Unpaid' rows of this account for the
                    ' KB_ID, ordered by Transaction_Date, so the listing below is chronological.
                    ' Today and yesterday test the date for equality; the other ranges use
                    ' BETWEEN, which includes both ends.
                    If RadioButton_Today.Checked = True Then
                        LoadDB("Select * from " + TableName + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Bill_Status='Unpaid' and Account_Number='" + MySqlHelper.EscapeString(account_number) + "' and Transaction_Date= '" + this_day + "' order by Transaction_Date", dt, connection)

                    End If

                    If RadioButton_Yesterday.Checked = True Then
                        LoadDB("Select * from " + TableName + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Bill_Status='Unpaid' and Account_Number='" + MySqlHelper.EscapeString(account_number) + "' and Transaction_Date= '" + yesterday + "' order by Transaction_Date", dt, connection)

                    End If

                    If RadioButton_This_Week.Checked = True Then
                        LoadDB("Select * from " + TableName + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Bill_Status='Unpaid' and Account_Number='" + MySqlHelper.EscapeString(account_number) + "' and Transaction_Date between '" + start_of_this_week + "' and '" + end_of_this_week + "' order by Transaction_Date", dt, connection)

                    End If

                    If RadioButton_Last_Week.Checked = True Then
                        LoadDB("Select * from " + TableName + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Bill_Status='Unpaid' and Account_Number='" + MySqlHelper.EscapeString(account_number) + "' and Transaction_Date between '" + start_of_last_week + "' and '" + end_of_last_week + "' order by Transaction_Date", dt, connection)

                    End If

                    If RadioButton_This_Month.Checked = True Then
                        LoadDB("Select * from " + TableName + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Bill_Status='Unpaid' and Account_Number='" + MySqlHelper.EscapeString(account_number) + "' and Transaction_Date between '" + start_of_this_month + "' and '" + end_of_this_month + "' order by Transaction_Date", dt, connection)

                    End If

                    If RadioButton_Last_Month.Checked = True Then
                        LoadDB("Select * from " + TableName + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Bill_Status='Unpaid' and Account_Number='" + MySqlHelper.EscapeString(account_number) + "' and Transaction_Date between '" + start_of_last_month + "' and '" + end_of_last_month + "' order by Transaction_Date", dt, connection)

                    End If

                    If RadioButton_This_Year.Checked = True Then
                        LoadDB("Select * from " + TableName + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Bill_Status='Unpaid' and Account_Number='" + MySqlHelper.EscapeString(account_number) + "' and Transaction_Date between '" + start_of_this_year + "' and '" + end_of_this_year + "' order by Transaction_Date", dt, connection)

                    End If

                    If RadioButton_Last_Year.Checked = True Then
                        LoadDB("Select * from " + TableName + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Bill_Status='Unpaid' and Account_Number='" + MySqlHelper.EscapeString(account_number) + "' and Transaction_Date between '" + start_of_last_year + "' and '" + end_of_last_year + "' order by Transaction_Date", dt, connection)

                    End If

                    If RadioButton_FTVB.Checked = True Then
                        ' This option has no date condition, so every unpaid row of the account is
                        ' listed.
                        LoadDB("Select * from " + TableName + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Bill_Status='Unpaid' and Account_Number='" + MySqlHelper.EscapeString(account_number) + "' order by Transaction_Date", dt, connection)

                    End If

                    If RadioButton_Manual.Checked = True Then
                        LoadDB("Select * from " + TableName + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Bill_Status='Unpaid' and Account_Number='" + MySqlHelper.EscapeString(account_number) + "' and Transaction_Date between '" + DateTimePicker_Start.Value.ToString("yyyy-MM-dd") + "' and '" + DateTimePicker_End.Value.ToString("yyyy-MM-dd") + "' order by Transaction_Date", dt, connection)

                    End If

                    '' selection of advance payment unused:
                    LoadDB("Select Amount as advance_payment from " + TableName + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Account_Number='" + MySqlHelper.EscapeString(account_number) + "' and Transaction_Type='Advance Payment' and Bill_Status='Unused'", dt_ledger, connection)

                    ' Every unused advance payment row of the account is added up and
                    ' subtracted.
                    advance_payment = 0

                    ' Example: two unused rows of 500 and 250 give advance_payment = 750; with no
                    ' rows it stays 0.
                    If dt_ledger.Rows.Count > 0 Then
                        For k As Integer = 0 To dt_ledger.Rows.Count - 1
                            advance_payment += dt_ledger.Rows(k).Item("advance_payment")
                        Next
                    Else
                        advance_payment = 0
                    End If

                    ' Reset clears dt_ledger so the next account's query starts from an empty
                    ' table.
                    dt_ledger.Reset()

                    ' Nothing assigned to a Decimal is 0, so both values start each account at
                    ' zero.
                    total_amount_due = Nothing
                    total_cost = Nothing

                    ' Accounts with unpaid rows get an itemised table. Accounts without any still
                    ' get a block, because their unused advance payments lower the grand total.
                    If dt.Rows.Count > 0 Then

                        Log("Unit No. " & unit_number)
                        Log("Owner name " & last_name & ", " & first_name & " under Account No. " & account_number & " has a following unpaid bills in this particular period:")
                        Log("--------------------------------------------------------------------------------------------")
                        Log("Date" & Chr(9) & Chr(9) & "Transaction" & Chr(9) & "        Amount" & Chr(9) & "Particulars")
                        Log("    " & Chr(9) & Chr(9) & "Reference")
                        Log("    " & Chr(9) & Chr(9) & "Number")
                        Log("--------------------------------------------------------------------------------------------")

                        Dim total As Decimal = Nothing
                        Dim outstanding As Decimal

                        outstanding = 0
                        total = 0
                        ' Each line shows the amount with two decimals and thousands separators,
                        ' right-aligned in 14 characters. For example, 1234.5 becomes "1,234.50"
                        ' preceded by six spaces, which keeps the Amount column aligned.
                        For j = 0 To dt.Rows.Count - 1


                            ' The Amount column is converted from its string form to Decimal and
                            ' added to the account's total.
                            outstanding = dt.Rows(j).Item("Amount").ToString
                            total += outstanding

                            ' Rows without For_Month_Year are printed in two ways: the four fee
                            ' types named below show the transaction type alone, and any other
                            ' type adds its Particulars after a colon. Rows that have
                            ' For_Month_Year show the type followed by the full month name and
                            ' four-digit year.
                            If IsDBNull(dt.Rows(j).Item("For_Month_Year")) Then

                                If dt.Rows(j).Item("Transaction_Type").ToString = "New Tenant Fee bill" Then

                                    'ledger with no month and year:
                                    Log(CDate(dt.Rows(j).Item("Transaction_Date").ToString).ToString("yyyy-MM-dd") + " " + Chr(9) + dt.Rows(j).Item("Transaction_Reference_Number").ToString + Chr(9) + String.Format("{0, 14}", FormatNumber(dt.Rows(j).Item("Amount").ToString, 2)) + Chr(9) + dt.Rows(j).Item("Transaction_Type").ToString)

                                ElseIf dt.Rows(j).Item("Transaction_Type").ToString = "Membership Fee bill" Then

                                    'ledger with no month and year:
                                    Log(CDate(dt.Rows(j).Item("Transaction_Date").ToString).ToString("yyyy-MM-dd") + " " + Chr(9) + dt.Rows(j).Item("Transaction_Reference_Number").ToString + Chr(9) + String.Format("{0, 14}", FormatNumber(dt.Rows(j).Item("Amount").ToString, 2)) + Chr(9) + dt.Rows(j).Item("Transaction_Type").ToString)

                                ElseIf dt.Rows(j).Item("Transaction_Type").ToString = "Water Connection Fee bill" Then

                                    'ledger with no month and year:
                                    Log(CDate(dt.Rows(j).Item("Transaction_Date").ToString).ToString("yyyy-MM-dd") + " " + Chr(9) + dt.Rows(j).Item("Transaction_Reference_Number").ToString + Chr(9) + String.Format("{0, 14}", FormatNumber(dt.Rows(j).Item("Amount").ToString, 2)) + Chr(9) + dt.Rows(j).Item("Transaction_Type").ToString)

                                ElseIf dt.Rows(j).Item("Transaction_Type").ToString = "Electricity Connection Fee bill" Then

                                    'ledger with no month and year:
                                    Log(CDate(dt.Rows(j).Item("Transaction_Date").ToString).ToString("yyyy-MM-dd") + " " + Chr(9) + dt.Rows(j).Item("Transaction_Reference_Number").ToString + Chr(9) + String.Format("{0, 14}", FormatNumber(dt.Rows(j).Item("Amount").ToString, 2)) + Chr(9) + dt.Rows(j).Item("Transaction_Type").ToString)

                                Else
                                    'ledger with no month and year:

                                    Log(CDate(dt.Rows(j).Item("Transaction_Date").ToString).ToString("yyyy-MM-dd") + " " + Chr(9) + dt.Rows(j).Item("Transaction_Reference_Number").ToString + Chr(9) + String.Format("{0, 14}", FormatNumber(dt.Rows(j).Item("Amount").ToString, 2)) + Chr(9) + dt.Rows(j).Item("Transaction_Type").ToString + " : " + dt.Rows(j).Item("Particulars").ToString)

                                End If

                            Else

                                'ledger with month and year:

                                Log(CDate(dt.Rows(j).Item("Transaction_Date").ToString).ToString("yyyy-MM-dd") + " " + Chr(9) + dt.Rows(j).Item("Transaction_Reference_Number").ToString + Chr(9) + String.Format("{0, 14}", FormatNumber(dt.Rows(j).Item("Amount").ToString, 2)) + Chr(9) + dt.Rows(j).Item("Transaction_Type").ToString + " : " + CDate(dt.Rows(j).Item("For_Month_Year").ToString).ToString("MMMM yyyy"))

                            End If


                        Next

                        ' Reset after listing so the next account's query does not start with this
                        ' account's rows and columns.
                        dt.Reset()

                        ' Example: unpaid bills of 1,000 and 500 with 750 of unused advance
                        ' payment give total = 1,500 and total_amount_due = 750.
                        total_amount_due = total - advance_payment

                        ' total_cost was zeroed for this account, so the "Total Collectibles" line
                        ' in the block shows this account's amount only.
                        total_cost = total_cost + total_amount_due

                        Log("Total Advance Payment Unused: " + advance_payment.ToString("n2"))
                        Log("Total Collectibles: " + total_cost.ToString("n2"))
                        Log(" ")

                    Else

                        ' With no unpaid rows, the amount due is the negative of the advance
                        ' payment. For example, 750 unused gives -750, which lowers the grand
                        ' total.
                        total_amount_due = (0 - advance_payment)

                        total_cost = total_cost + total_amount_due

                        Log("Unit No. " & unit_number)
                        Log("Owner name " & last_name & ", " & first_name & " under Account No. " & account_number & " has no unpaid bill in this particular period.")
                        Log("Total Advance Payment Unused: " + advance_payment.ToString("n2"))
                        Log("Total Collectibles: " + total_cost.ToString("n2"))
                        Log(" ")
                    End If

                    ' Adds each account's amount, positive or negative, to the grand total printed
                    ' after the loop.
                    total_collectibles = total_collectibles + total_cost


                Else

                    ' Unticked rows only raise count and are otherwise skipped.
                    count = count + 1

                End If

                i = i + 1

            Next

            Log(" ")
            Log("--------------------------------------------------------------------------------------------")
            Log("--------------------------------------------------------------------------------------------")
            ' The grand total is written before the selection check, so when nothing is ticked it
            ' is written and then cleared with the rest of the log.
            Log("Grand Total Collectibles: " + total_collectibles.ToString("n2"))

            ' Same test as in the owner profile: every row was unticked, including an empty grid
            ' where both counts are 0.
            If i = count Then

                TextBox_Log.Clear()

                Cursor = Cursors.Default

                MsgBox("Select an account by ticking the corresponding checkbox in SELECTED column of the datagridview.", vbInformation + vbOKOnly, "AlbeLia®")

            End If


        Catch ex As Exception

            Cursor = Cursors.Default

            ' A query or conversion failure ends here and leaves whatever part of the report was
            ' already logged. Finally still disposes the tables and closes the connection after
            ' Exit Sub.
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", vbExclamation + vbOKOnly, "AlbeLia®")

            connection.Close()

            Exit Sub

        Finally

            dt.Dispose()
            dt_KB.Dispose()
            dt_ledger.Dispose()

            connection.Close()


        End Try

        ' Reached only on the normal path; the Catch block and the manual date check reset the
        ' cursor before they exit.
        Cursor = Cursors.Default

    End Sub

End Class
