' Builds a plain-text billing statement for every account ticked in DataGridView_Generate and
' writes it line by line through Log. One click opens the shared connection and reads the settings
' row for the current KB_ID once. It then loads each ticked account's Unpaid bills, vehicles,
' present tenant and sums, prints them, and resets those tables before the next account. A bill
' type is printed only when its Yes flag in the settings row is set. LoadTable runs each
' per-account query with the account or unit bound as @value and appends the results to the table
' passed in, which is why every table is reset between accounts.
Imports MySql.Data.MySqlClient

Partial Public Class Generate
    Inherits System.Windows.Forms.Form

    'GENERATE (to screen - local)

    Private Sub Button_Generate_Bill_Screen_Click(sender As Object, e As EventArgs) Handles Button_Generate_Bill_Screen.Click

        ' The wait cursor goes back to Default on each exit path: at the end, in the Catch before
        ' Exit Sub, and before the no-selection message.
        Me.Cursor = Cursors.WaitCursor

        ' select_number counts grid rows left unticked and checked_number counts every row
        ' visited. Comparing the two at the end shows whether anything was ticked.
        Dim select_number As Integer
        Dim checked_number As Integer
        Dim account As String
        Dim last_name As String
        Dim first_name As String
        Dim unit As String

        ' The tables are created fresh on each click and disposed in the Finally block, so no rows
        ' carry over from an earlier click.
        Dim vehicle As New DataTable
        Dim billing As New DataTable
        Dim transaction As New DataTable
        Dim HOA As New DataTable
        Dim tenant As New DataTable
        Dim advance As New DataTable

        ' Prepares the form for screen output. It retitles the window, labels the output for
        ' export, shows the export button, calls the two email hide routines and unticks every
        ' date-range option.
        Me.Text = "Generate (AlbeLia®) - Billing Statement (to screen)"

        TextBox_To_Notepad.Text = "Billing Statement Screen"

        Button_Export_To_Notepad.Visible = True

        Email_BS_hide()

        Email_memo_hide()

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

        ' Clearing first leaves the log holding only the statements from this click.
        TextBox_Log.Clear()

        Try
            ' The connection is opened only when it is closed, and the Finally block closes it
            ' again whatever happens.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' HOA is read once for all accounts. Its first row supplies the name in every header
            ' and the Yes flags that decide which bill types are printed.
            LoadDB("Select * from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", HOA, connection)

            ' Only ticked rows produce output, and unticked ones are counted in select_number.
            For Each ROW As DataGridViewRow In DataGridView_Generate.Rows
                If ROW.Cells("Selected").Value = True Then

                    ' account is bound as @value in the bill, vehicle, total and advance queries,
                    ' while unit is the key for the tenant query.
                    account = ROW.Cells("Account_Number").Value
                    last_name = ROW.Cells("Last_name").Value
                    first_name = ROW.Cells("First_Name").Value
                    unit = ROW.Cells("Unit_Number").Value

                    ' Only Unpaid rows are fetched, so settled bills never appear. Whether any
                    ' come back decides between the itemised statement and the no-unpaid-bill
                    ' statement below.
                    LoadTable("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number=@value and Bill_Status='Unpaid'", billing, account)

                    LoadTable("select * from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number=@value", vehicle, account)

                    If billing.Rows.Count > 0 Then

                        Log("-------------------------------------------------------------------------------------------------------------------------------")

                        Log(HOA.Rows(0).Item("HOA_Name").ToString())

                        Log("Billing Statement")
                        Log(" ")
                        Log("As of " + DateTime.Now.ToString())

                        Log(" ")
                        Log("Unit Number: " + unit)
                        Log("Account Number: " + account)
                        Log("Owner's Name: " + last_name + ", " + first_name)

                        ' If several Present Tenant rows exist for the unit, only the first one is
                        ' printed.
                        LoadTable("Select * from " & TableName6 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number=@value and Status='Present Tenant'", tenant, unit)
                        If tenant.Rows.Count > 0 Then
                            Log("Tenant's Name: " + tenant.Rows(0).Item("Last_Name").ToString() + ", " + tenant.Rows(0).Item("First_Name").ToString())
                        Else
                            Log("Tenant's Name: (no tenant)")
                        End If


                        Log(" ")
                        Log("Unpaid bills:")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        ' The header columns line up with the tab-separated detail lines printed
                        ' in the loop.
                        Log("Date" & vbTab & vbTab & "Transaction" & vbTab & "        Amount" & vbTab & vbTab & "Particulars")
                        Log("    " & vbTab & vbTab & "Reference")
                        Log("    " & vbTab & vbTab & "Number")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")

                        For i As Integer = 0 To (billing.Rows.Count - 1)

                            ' The two pickers hold the row's dates: DateTimePickerTD gives the
                            ' printed date and DateTimePickerFMY gives the billing month.
                            DateTimePickerTD.Value = billing.Rows(i).Item("Transaction_Date")

                            ' A bill with no For_Month_Year falls back to its transaction date for
                            ' the month shown.
                            If (IsDBNull(billing.Rows(i).Item("For_Month_Year"))) Then
                                DateTimePickerFMY.Value = billing.Rows(i).Item("Transaction_Date")
                            Else
                                DateTimePickerFMY.Value = billing.Rows(i).Item("For_Month_Year")
                            End If

                            ' A Payment row takes its transaction date as the month. No Case below
                            ' matches Payment, so such a row prints no line.
                            If billing.Rows(i).Item("Transaction_Type") = "Payment" Then
                                DateTimePickerFMY.Value = billing.Rows(i).Item("Transaction_Date")
                            End If

                            ' Each Case prints only when its HOA flag is Yes, and a type not
                            ' listed prints nothing. The total below still sums every Unpaid row.
                            Select Case billing.Rows(i).Item("Transaction_Type").ToString()

                                Case "Water bill"
                                    If HOA.Rows(0).Item("Water_Bill").ToString = "Yes" Then
                                        ' Amount is formatted with two decimals and right-aligned
                                        ' in 14 characters, so 1500 becomes six spaces followed by
                                        ' 1,500.00. Grouping and the decimal mark follow the
                                        ' current culture.
                                        Log(CStr((DateTimePickerTD.Value).ToString("yyyy-MM-dd")) _
                                        + vbTab + billing.Rows(i).Item("Transaction_Reference_Number").ToString() _
                                        + vbTab + String.Format("{0,14}", FormatNumber(billing.Rows(i).Item("Amount"), 2)) _
                                        + vbTab + vbTab + billing.Rows(i).Item("Transaction_Type").ToString() & " : (see details below)")

                                        Log(vbTab + vbTab + "Present Water Meter Reading = " & billing.Rows(i).Item("Water_Present_Meter_Reading").ToString())
                                        Log(vbTab + vbTab + "Previous Water Meter Reading = " & billing.Rows(i).Item("Water_Previous_Meter_Reading").ToString())
                                        ' Consumption is the present reading minus the previous
                                        ' one after CInt rounding, so readings of 1,250 and 1,230
                                        ' give 20. The computation line below only describes the
                                        ' rule; the Amount printed above comes straight from the
                                        ' stored row.
                                        Dim consumption As Integer = CInt(billing.Rows(i).Item("Water_Present_Meter_Reading")) - CInt(billing.Rows(i).Item("Water_Previous_Meter_Reading"))
                                        Log(vbTab + vbTab + "Total Consumption (in cubic meter)  = " & consumption.ToString())
                                        Log(vbTab + vbTab + "Water Minimum Fee = " & HOA.Rows(0).Item("Water_Minimum").ToString())
                                        Log(vbTab + vbTab + "Water Rate per cubic meter = " & HOA.Rows(0).Item("Water_Rate").ToString())
                                        Log(vbTab + vbTab + "Water Bill Computation = Water Minimum Fee or Total Consumption * Water Rate whichever is higher.")
                                        Log(vbTab + vbTab + "Water Bill Month = " & DateTimePickerFMY.Value.ToString("yyyy-MM").ToString())
                                    End If

                                Case "Electricity bill"
                                    If HOA.Rows(0).Item("Electricity_Bill").ToString = "Yes" Then
                                        Log(CStr((DateTimePickerTD.Value).ToString("yyyy-MM-dd")) _
                                        + vbTab + billing.Rows(i).Item("Transaction_Reference_Number").ToString() _
                                        + vbTab + String.Format("{0,14}", (FormatNumber(billing.Rows(i).Item("Amount"), 2))) _
                                        + vbTab + vbTab + billing.Rows(i).Item("Transaction_Type").ToString() & " : (see details below)")

                                        Log(vbTab + vbTab + "Present Electricity Meter Reading = " & billing.Rows(i).Item("Electricity_Present_Meter_Reading").ToString())
                                        Log(vbTab + vbTab + "Previous Electricity Meter Reading = " & billing.Rows(i).Item("Electricity_Previous_Meter_Reading").ToString())
                                        ' Uses the same subtraction as the water case, so readings
                                        ' of 480 and 455 give 25 kWHr.
                                        Dim consumption As Integer = CInt(billing.Rows(i).Item("Electricity_Present_Meter_Reading")) - CInt(billing.Rows(i).Item("Electricity_Previous_Meter_Reading"))
                                        Log(vbTab + vbTab + "Total Consumption (in kWHr)  = " & consumption.ToString())
                                        Log(vbTab + vbTab + "Electricity Minimum Fee = " & HOA.Rows(0).Item("Electricity_Minimum").ToString())
                                        Log(vbTab + vbTab + "Electricity Rate per kWHr = " & HOA.Rows(0).Item("Electricity_Rate").ToString())
                                        Log(vbTab + vbTab + "Electricity Bill Computation = Electricity Minimum Fee or Total Consumption * Electricity Rate whichever is higher.")
                                        Log(vbTab + vbTab + "Electricity Bill Month = " & DateTimePickerFMY.Value.ToString("yyyy-MM").ToString())
                                    End If

                                Case "Monthly Dues bill"
                                    If HOA.Rows(0).Item("Monthly_Dues_Bill").ToString = "Yes" Then
                                        ' Monthly dues print on one line that names the billing
                                        ' month in yyyy-MM form, with no details block.
                                        Log(CStr((DateTimePickerTD.Value).ToString("yyyy-MM-dd")) _
                                        + vbTab + billing.Rows(i).Item("Transaction_Reference_Number").ToString() _
                                        + vbTab + String.Format("{0,14}", (FormatNumber(billing.Rows(i).Item("Amount"), 2))) _
                                        + vbTab + vbTab + billing.Rows(i).Item("Transaction_Type").ToString() _
                                        + " for " + DateTimePickerFMY.Value.ToString("yyyy-MM").ToString())
                                    End If


                                Case "Parking Fee bill"
                                    ' AndAlso reads vehicle.Rows(0) only when parking billing is
                                    ' on. An account with no vehicle row or an empty count gets no
                                    ' parking line.
                                    If HOA.Rows(0).Item("Parking_Bill").ToString = "Yes" AndAlso HasVehicles(vehicle) Then
                                        Log(CStr((DateTimePickerTD.Value).ToString("yyyy-MM-dd")) _
                                        + vbTab + billing.Rows(i).Item("Transaction_Reference_Number").ToString() _
                                        + vbTab + String.Format("{0,14}", (FormatNumber(billing.Rows(i).Item("Amount"), 2))) _
                                        + vbTab + vbTab + billing.Rows(i).Item("Transaction_Type").ToString() & " : (see details below)")
                                        ' The vehicle count comes from the Vehicles column of the
                                        ' account's first vehicle row.
                                        Log(vbTab + vbTab + "No. of vehicles = " & vehicle.Rows(0).Item("Vehicles").ToString())
                                        Log(vbTab + vbTab + "Monthly Parking Fee per vehicle = " & HOA.Rows(0).Item("Parking_Fee_Per_Vehicle").ToString())
                                        Log(vbTab + vbTab + "Parking Fee Bill Month = " & DateTimePickerFMY.Value.ToString("yyyy-MM").ToString())
                                    End If

                                Case "Others bill"
                                    If HOA.Rows(0).Item("Other_Bill").ToString = "Yes" Then
                                        ' An Others bill appends its free-text Particulars instead
                                        ' of a details block.
                                        Log(CStr((DateTimePickerTD.Value).ToString("yyyy-MM-dd")) _
                                        + vbTab + billing.Rows(i).Item("Transaction_Reference_Number").ToString() _
                                        + vbTab + String.Format("{0,14}", (FormatNumber(billing.Rows(i).Item("Amount"), 2))) _
                                        + vbTab + vbTab + billing.Rows(i).Item("Transaction_Type").ToString() _
                                        + " : " + billing.Rows(i).Item("Particulars").ToString())
                                    End If

                                Case "Membership Fee bill", "New Tenant Fee bill", "Water Connection Fee bill", "Electricity Connection Fee bill"

                                    ' One condition covers all four fee types. A fee row prints
                                    ' when any of the four flags is Yes, not only its own flag.
                                    If HOA.Rows(0).Item("Membership_Bill").ToString = "Yes" Or HOA.Rows(0).Item("New_Tenant_Bill").ToString = "Yes" _
                                        Or HOA.Rows(0).Item("Water_Bill").ToString = "Yes" Or HOA.Rows(0).Item("Electricity_Bill").ToString = "Yes" Then
                                        Log(CStr((DateTimePickerTD.Value).ToString("yyyy-MM-dd")) _
                                        + vbTab + billing.Rows(i).Item("Transaction_Reference_Number").ToString() _
                                        + vbTab + String.Format("{0,14}", (FormatNumber(billing.Rows(i).Item("Amount"), 2))) _
                                        + vbTab + vbTab + billing.Rows(i).Item("Transaction_Type").ToString())
                                    End If

                            End Select

                        Next

                        Log("-------------------------------------------------------------------------------------------------------------------------------")

                        ' The sum is taken in the database over the same Unpaid rows, including
                        ' types the loop did not print. An aggregate with no matches returns one
                        ' row whose sum is DBNull; that case and an empty table both give 0.00.
                        LoadTable("select sum(Amount) as total_unpaid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Account_Number=@value", transaction, account)

                        If transaction.Rows.Count > 0 Then
                            If IsDBNull(transaction.Rows(0).Item("total_unpaid")) Then
                                Dim total_unpaid As Decimal = 0
                                TextBox_Total_Unpaid.Text = total_unpaid.ToString("n2")
                            Else
                                Dim total_unpaid As Decimal = transaction.Rows(0).Item("total_unpaid")
                                TextBox_Total_Unpaid.Text = total_unpaid.ToString("n2")
                            End If
                        Else
                            Dim total_unpaid As Decimal = 0
                            TextBox_Total_Unpaid.Text = total_unpaid.ToString("n2")
                        End If

                        'advance payment
                        LoadTable("Select sum(Amount) as advance_payment from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number=@value and Transaction_Type='Advance Payment' and Bill_Status='Unused'", advance, account)

                        ' All Unused advance rows are summed into one row. No row, or a DBNull sum,
                        ' gives 0.00.
                        If advance.Rows.Count > 0 Then
                            If IsDBNull(advance.Rows(0).Item("advance_payment")) Then
                                Dim advance_payment As Decimal = 0
                                TextBox_Advance_Payment.Text = advance_payment.ToString("n2")
                            Else
                                ' The implicit conversion to Decimal happens here, and the n2 text
                                ' is what the balance is later parsed from.
                                Dim advance_payment As Decimal = advance.Rows(0).Item("advance_payment")
                                TextBox_Advance_Payment.Text = advance_payment.ToString("n2")
                            End If
                        Else
                            Dim advance_payment As Decimal = 0
                            TextBox_Advance_Payment.Text = advance_payment.ToString("n2")
                        End If

                        ' The balance is parsed back from the n2 text of both boxes using the
                        ' current culture. Unpaid 1,250.00 minus advance 300.00 gives 950.00, and
                        ' an advance larger than the unpaid total gives a negative balance.
                        Dim balance As Decimal = CDec(TextBox_Total_Unpaid.Text) - CDec(TextBox_Advance_Payment.Text)
                        TextBox_Balance.Text = balance.ToString("n2")

                        ' The totals are printed from the text boxes, so they match the rounded
                        ' figures shown on the form.
                        Log("Unpaid Bills Total: " + TextBox_Total_Unpaid.Text)
                        Log("Advance Payment: " + TextBox_Advance_Payment.Text)
                        Log("Balance: " + TextBox_Balance.Text)

                        Log("-------------------------------------------------------------------------------------------------------------------------------")

                        'CLEARS

                        TextBox_Advance_Payment.Text = String.Empty
                        ' These boxes are emptied so none of them keeps the last account's value,
                        ' while TextBox_Balance keeps its value.
                        TextBox_Account_Number.Text = String.Empty
                        TextBox_Total_Unpaid.Text = String.Empty

                        ' Reset is required because DataAdapter.Fill adds rows to an existing
                        ' table. Without it, the next account would see this account's bills,
                        ' vehicles, tenant and sums. Reset also drops the columns, and the next
                        ' Fill recreates them.
                        vehicle.Reset()
                        billing.Reset()
                        transaction.Reset()
                        tenant.Reset()
                        advance.Reset()

                    Else

                        ' With no Unpaid row, the heading becomes Statement Of Account and a
                        ' placeholder line replaces the details. No totals are computed or printed
                        ' in this case.
                        Log("-------------------------------------------------------------------------------------------------------------------------------")

                        Log(HOA.Rows(0).Item("HOA_Name").ToString())

                        Log("Statement Of Account")
                        Log(" ")
                        Log("As of " + DateTime.Now.ToString())

                        Log(" ")
                        Log("Unit Number: " + unit)
                        Log("Account Number: " + account)
                        Log("Owner's Name: " + last_name + ", " + first_name)

                        ' Performs the same present-tenant lookup as the itemised branch.
                        LoadTable("Select * from " & TableName6 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number=@value and Status='Present Tenant'", tenant, unit)
                        If tenant.Rows.Count > 0 Then
                            Log("Tenant's Name: " + tenant.Rows(0).Item("Last_Name").ToString() + ", " + tenant.Rows(0).Item("First_Name").ToString())
                        Else
                            Log("Tenant's Name: (no tenant)")
                        End If

                        Log(" ")
                        Log("Details:")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        Log("Date" & vbTab & vbTab & "Transaction" & vbTab & "        Amount" & vbTab & vbTab & "Particulars")
                        Log("    " & vbTab & vbTab & "Reference")
                        Log("    " & vbTab & vbTab & "Number")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        Log("(No unpaid bill.)")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")

                        ' The tables are reset here too, because vehicle and tenant were filled
                        ' for this account even though no bill was listed.
                        vehicle.Reset()
                        billing.Reset()
                        transaction.Reset()
                        tenant.Reset()
                        advance.Reset()

                    End If

                Else
                    ' Unticked rows add to this count so the check after the loop can compare it
                    ' with the total.
                    select_number = select_number + 1

                End If

                ' This counter goes up for every row, ticked or not, so it ends equal to the
                ' number of grid rows.
                checked_number = checked_number + 1

            Next

            ' Equal counts mean no row was ticked; for example, 4 rows with none ticked give 4 and
            ' 4. An empty grid gives 0 and 0 and shows the same message, and the log is then
            ' cleared.
            If checked_number = select_number Then
                Me.Cursor = Cursors.Default

                MsgBox("Select an account by ticking the corresponding checkbox in SELECTED column of the datagridview.", MsgBoxStyle.Information, "AlbeLia®")
                TextBox_Log.Clear()
            End If

        Catch ex As Exception
            ' The cursor is reset here because Exit Sub skips the final reset. The Finally block
            ' still runs, disposing the tables and closing the connection.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub

        Finally
            ' Runs after success and after the Catch, releasing every table created for this
            ' click.
            vehicle.Dispose()
            billing.Dispose()
            transaction.Dispose()
            HOA.Dispose()
            tenant.Dispose()
            advance.Dispose()
            connection.Close()

        End Try

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub LoadTable(query As String, table As DataTable, value As String)
        Using command As New MySqlCommand(query, connection)
            ' AddWithValue binds value as a string, while KB_ID and the table names are already
            ' part of the query text.
            command.Parameters.AddWithValue("@value", value)
            Using adapter As New MySqlDataAdapter(command)
                adapter.Fill(table)
            End Using
        End Using
    End Sub

End Class
