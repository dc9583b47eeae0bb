' Builds a plain-text billing statement for each account ticked in DataGridView_Generate and saves
' one .txt file per account under a dated folder in the user's Documents. The click handler reads
' the association's settings row once. Then, for each ticked row, it uses FillTable to query that
' account's unpaid rows, vehicles, present tenant, unpaid total and unused advance payments,
' writes the lines through Log, and copies TextBox_Log into the file. FillTable appends rows, so
' the per-account DataTables are reset after each account, and TextBox_Log is cleared after each
' row so every file holds one statement. A second pass over the grid logs the generated file names
' and a summary.
Imports System.Data
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class Generate
    Inherits System.Windows.Forms.Form

#Disable Warning IDE1006
    ''' <summary>
    ''' Works on one shared connection field, which is opened here and closed in Finally. Every
    ''' query is scoped by My.Settings.KB_ID, while the table names come from the TableName fields
    ''' and are spliced into the SQL text.
    ''' </summary>
    Private Sub Button_Generate_Bill_Click(sender As Object, e As EventArgs) Handles Button_Generate_Bill.Click
#Enable Warning IDE1006
        ' The default cursor is restored in the Catch, in the no-selection branch, and after the
        ' Try on the success path.
        Me.Cursor = Cursors.WaitCursor
        Me.Text = "Generate (AlbeLia®) - Billing Statement (to file)"
        TextBox_To_Notepad.Text = "Billing Statement File"
        Button_Export_To_Notepad.Visible = True
        Email_BS_hide()
        Email_memo_hide()
        ' None of the date-range options is left chosen, matching the queries below, which take
        ' every unpaid row without any date filter.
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
        Dim Account_Number As String
        Dim Last_Name As String
        Dim First_Name As String
        Dim Unit_Number As String
        Dim dt_vehicles As New DataTable
        Dim dt_unpaid_bill As New DataTable
        Dim dt_unpaid As New DataTable
        Dim dt_hoa As New DataTable
        Dim dt_tenant As New DataTable
        Dim dt_advance_payment As New DataTable

        ' Starts from an empty log so nothing from an earlier action lands in the first file.
        TextBox_Log.Clear()

        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' dt_hoa is filled once and never reset. Every later Rows(0) read on it needs at least
            ' one settings row; with none, the read throws and the Catch shows its message.
            FillTable("Select * from " & TableName2 & " where KB_ID=@KB_ID", dt_hoa, connection, New MySqlParameter("@KB_ID", My.Settings.KB_ID))

            ' selected_total rises for every grid row and not_selected_total only for unticked
            ' ones, so the two are equal exactly when no row is ticked. Example: 5 rows with 0
            ' ticked give 5 and 5; with 2 ticked they give 5 and 3.
            Dim selected_total As Integer
            Dim not_selected_total As Integer
            Dim KB_row As Integer
            Dim row As DataGridViewRow

            For Each row In DataGridView_Generate.Rows

                ' A ticked cell compares True; an unticked or empty checkbox cell goes to the Else
                ' and is only counted.
                If row.Cells("Selected").Value = True Then

                    Account_Number = row.Cells("Account_Number").Value
                    Last_Name = row.Cells("Last_name").Value
                    First_Name = row.Cells("First_Name").Value
                    Unit_Number = row.Cells("Unit_Number").Value

                    ' Whether this account has unpaid rows decides which of the two layouts below
                    ' is written; with none, the "Statement Of Account" layout is used.
                    FillTable("select * from " & TableName & " where KB_ID=@KB_ID and Account_Number=@Account_Number and Bill_Status='Unpaid'", dt_unpaid_bill, connection, New MySqlParameter("@KB_ID", My.Settings.KB_ID), New MySqlParameter("@Account_Number", Account_Number))
                    ' Vehicle rows are read here because the Parking Fee case in the loop below
                    ' needs them; only the first row's count is ever used.
                    FillTable("select * from " & TableName5 & " where KB_ID=@KB_ID and Account_Number=@Account_Number", dt_vehicles, connection, New MySqlParameter("@KB_ID", My.Settings.KB_ID), New MySqlParameter("@Account_Number", Account_Number))

                    If dt_unpaid_bill.Rows.Count > 0 Then

                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        Log(dt_hoa.Rows(0).Item("HOA_Name").ToString)
                        Log("Billing Statement")
                        Log(" ")
                        Log("As of " & DateTime.Now.ToString)
                        Log(" ")
                        Log("Unit Number: " & Unit_Number)
                        Log("Account Number: " & Account_Number)
                        Log("Owner's Name: " & Last_Name & ", " & First_Name)

                        ' The tenant is matched by unit number rather than account number, and
                        ' only the first 'Present Tenant' row is shown.
                        FillTable("Select * from " & TableName6 & " where KB_ID=@KB_ID and Unit_Number=@Unit_Number and Status='Present Tenant'", dt_tenant, connection, New MySqlParameter("@KB_ID", My.Settings.KB_ID), New MySqlParameter("@Unit_Number", Unit_Number))

                        If dt_tenant.Rows.Count > 0 Then
                            Log("Tenant's Name: " & dt_tenant.Rows(0).Item("Last_Name").ToString & ", " & dt_tenant.Rows(0).Item("First_Name").ToString)
                        Else
                            Log("Tenant's Name: (no tenant)")
                        End If
                        Log(" ")
                        Log("Unpaid bills:")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        ' Chr(9) is a tab. The three header lines stack the column titles so that
                        ' "Transaction Reference Number" sits over the second column.
                        Log("Date" & Chr(9) & Chr(9) & "Transaction" & Chr(9) & "        Amount" & Chr(9) & Chr(9) & "Particulars")
                        Log("    " & Chr(9) & Chr(9) & "Reference")
                        Log("    " & Chr(9) & Chr(9) & "Number")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        ' One pass per unpaid row. A row prints only when its type matches a Case
                        ' below and the matching settings flag is "Yes"; otherwise it is left off
                        ' the list but still counted in the total queried after the loop.
                        For KB_row = 0 To dt_unpaid_bill.Rows.Count - 1
                            DateTimePickerTD.Value = dt_unpaid_bill.Rows(KB_row).Item("Transaction_Date")
                            ' The two pickers serve as date holders. The billing month falls back
                            ' to the transaction date when For_Month_Year is null.
                            If IsDBNull(dt_unpaid_bill.Rows(KB_row).Item("For_Month_Year")) Then
                                DateTimePickerFMY.Value = dt_unpaid_bill.Rows(KB_row).Item("Transaction_Date")
                            Else
                                DateTimePickerFMY.Value = dt_unpaid_bill.Rows(KB_row).Item("For_Month_Year")
                            End If
                            ' Payment rows always take the transaction date as their month; no
                            ' Case below matches "Payment", so such rows are not printed.
                            If dt_unpaid_bill.Rows(KB_row).Item("Transaction_Type") = "Payment" Then
                                DateTimePickerFMY.Value = dt_unpaid_bill.Rows(KB_row).Item("Transaction_Date")
                            End If
                            Select Case dt_unpaid_bill.Rows(KB_row).Item("Transaction_Type").ToString
                                Case "Water bill"
                                    If dt_hoa.Rows(0).Item("Water_Bill").ToString = "Yes" Then
                                        ' "{0,14}" right-aligns the amount in 14 characters to
                                        ' keep the amount column lined up. For example,
                                        ' FormatNumber turns 1234.5 into "1,234.50", which gets
                                        ' six leading spaces.
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & Chr(9) & dt_unpaid_bill.Rows(KB_row).Item("Transaction_Reference_Number").ToString & Chr(9) & String.Format("{0,14}", FormatNumber(dt_unpaid_bill.Rows(KB_row).Item("Amount"), 2)) & Chr(9) & Chr(9) & dt_unpaid_bill.Rows(KB_row).Item("Transaction_Type").ToString & " : (see details below)")
                                        Log(Chr(9) & Chr(9) & "Present Water Meter Reading = " & dt_unpaid_bill.Rows(KB_row).Item("Water_Present_Meter_Reading").ToString)
                                        Log(Chr(9) & Chr(9) & "Previous Water Meter Reading = " & dt_unpaid_bill.Rows(KB_row).Item("Water_Previous_Meter_Reading").ToString)
                                        Dim water_cu_m_computed As Integer
                                        ' Consumption is the present reading minus the previous
                                        ' one as whole numbers, e.g. 125 - 110 = 15 cubic meters.
                                        ' CInt rounds a fractional reading first, and a null
                                        ' reading throws into the Catch.
                                        water_cu_m_computed = CInt(dt_unpaid_bill.Rows(KB_row).Item("Water_Present_Meter_Reading")) - CInt(dt_unpaid_bill.Rows(KB_row).Item("Water_Previous_Meter_Reading"))
                                        Log(Chr(9) & Chr(9) & "Total Consumption (in cubic meter)  = " & water_cu_m_computed.ToString)
                                        Log(Chr(9) & Chr(9) & "Water Minimum Fee = " & dt_hoa.Rows(0).Item("Water_Minimum").ToString)
                                        Log(Chr(9) & Chr(9) & "Water Rate per cubic meter = " & dt_hoa.Rows(0).Item("Water_Rate").ToString)
                                        ' Only the rule is printed; the amount on the line above
                                        ' is the stored Amount column, not this computation.
                                        ' Example: a minimum of 150 against 15 at a rate of 12
                                        ' (180) means the higher value, 180, applies.
                                        Log(Chr(9) & Chr(9) & "Water Bill Computation = Water Minimum Fee or Total Consumption * Water Rate whichever is higher.")
                                        Log(Chr(9) & Chr(9) & "Water Bill Month = " & DateTimePickerFMY.Value.ToString("yyyy-MM").ToString)
                                    End If
                                Case "Electricity bill"
                                    If dt_hoa.Rows(0).Item("Electricity_Bill").ToString = "Yes" Then
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & Chr(9) & dt_unpaid_bill.Rows(KB_row).Item("Transaction_Reference_Number").ToString & Chr(9) & String.Format("{0,14}", FormatNumber(dt_unpaid_bill.Rows(KB_row).Item("Amount"), 2)) & Chr(9) & Chr(9) & dt_unpaid_bill.Rows(KB_row).Item("Transaction_Type").ToString & " : (see details below)")
                                        Log(Chr(9) & Chr(9) & "Present Electricity Meter Reading = " & dt_unpaid_bill.Rows(KB_row).Item("Electricity_Present_Meter_Reading").ToString)
                                        Log(Chr(9) & Chr(9) & "Previous Electricity Meter Reading = " & dt_unpaid_bill.Rows(KB_row).Item("Electricity_Previous_Meter_Reading").ToString)
                                        Dim elect_kwhr_computed As Integer
                                        ' Same present-minus-previous derivation as the water
                                        ' case, counted in kWh.
                                        elect_kwhr_computed = CInt(dt_unpaid_bill.Rows(KB_row).Item("Electricity_Present_Meter_Reading")) - CInt(dt_unpaid_bill.Rows(KB_row).Item("Electricity_Previous_Meter_Reading"))
                                        Log(Chr(9) & Chr(9) & "Total Consumption (in kWHr)  = " & elect_kwhr_computed.ToString)
                                        Log(Chr(9) & Chr(9) & "Electricity Minimum Fee = " & dt_hoa.Rows(0).Item("Electricity_Minimum").ToString)
                                        Log(Chr(9) & Chr(9) & "Electricity Rate per kWHr = " & dt_hoa.Rows(0).Item("Electricity_Rate").ToString)
                                        Log(Chr(9) & Chr(9) & "Electricity Bill Computation = Electricity Minimum Fee or Total Consumption * Electricity Rate whichever is higher.")
                                        Log(Chr(9) & Chr(9) & "Electricity Bill Month = " & DateTimePickerFMY.Value.ToString("yyyy-MM").ToString)
                                    End If
                                Case "Monthly Dues bill"
                                    If dt_hoa.Rows(0).Item("Monthly_Dues_Bill").ToString = "Yes" Then
                                        ' Monthly dues carry their billing month inline instead of
                                        ' a details block.
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & Chr(9) & dt_unpaid_bill.Rows(KB_row).Item("Transaction_Reference_Number").ToString & Chr(9) & String.Format("{0,14}", FormatNumber(dt_unpaid_bill.Rows(KB_row).Item("Amount"), 2)) & Chr(9) & Chr(9) & dt_unpaid_bill.Rows(KB_row).Item("Transaction_Type").ToString & " for " & DateTimePickerFMY.Value.ToString("yyyy-MM").ToString)
                                    End If
                                Case "Parking Fee bill"
                                    If dt_hoa.Rows(0).Item("Parking_Bill").ToString = "Yes" Then
                                        ' With no vehicles row for the account, an empty count or
                                        ' a count of 0, the parking line is left out entirely.
                                        If HasVehicles(dt_vehicles) Then
                                            Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & Chr(9) & dt_unpaid_bill.Rows(KB_row).Item("Transaction_Reference_Number").ToString & Chr(9) & String.Format("{0,14}", FormatNumber(dt_unpaid_bill.Rows(KB_row).Item("Amount"), 2)) & Chr(9) & Chr(9) & dt_unpaid_bill.Rows(KB_row).Item("Transaction_Type").ToString & " : (see details below)")
                                            ' Shows the count from the first vehicles row only,
                                            ' the same row HasVehicles checked.
                                            Log(Chr(9) & Chr(9) & "No. of vehicles = " & dt_vehicles.Rows(0).Item("Vehicles").ToString)
                                            Log(Chr(9) & Chr(9) & "Monthly Parking Fee per vehicle = " & dt_hoa.Rows(0).Item("Parking_Fee_Per_Vehicle").ToString)
                                            Log(Chr(9) & Chr(9) & "Parking Fee Bill Month = " & DateTimePickerFMY.Value.ToString("yyyy-MM").ToString)
                                        End If
                                    End If
                                Case "Others bill"
                                    If dt_hoa.Rows(0).Item("Other_Bill").ToString = "Yes" Then
                                        ' Others rows show their free-text Particulars after the
                                        ' type.
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & Chr(9) & dt_unpaid_bill.Rows(KB_row).Item("Transaction_Reference_Number").ToString & Chr(9) & String.Format("{0,14}", FormatNumber(dt_unpaid_bill.Rows(KB_row).Item("Amount"), 2)) & Chr(9) & Chr(9) & dt_unpaid_bill.Rows(KB_row).Item("Transaction_Type").ToString & " : " & dt_unpaid_bill.Rows(KB_row).Item("Particulars").ToString)
                                    End If
                                Case "Membership Fee bill", "New Tenant Fee bill", "Water Connection Fee bill", "Electricity Connection Fee bill"
                                    ' If any one of the four flags is "Yes", all four fee types
                                    ' print; e.g. a Membership Fee row still prints when only
                                    ' Water_Bill is "Yes".
                                    If dt_hoa.Rows(0).Item("Membership_Bill").ToString = "Yes" Or dt_hoa.Rows(0).Item("New_Tenant_Bill").ToString = "Yes" Or dt_hoa.Rows(0).Item("Water_Bill").ToString = "Yes" Or dt_hoa.Rows(0).Item("Electricity_Bill").ToString = "Yes" Then
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & Chr(9) & dt_unpaid_bill.Rows(KB_row).Item("Transaction_Reference_Number").ToString & Chr(9) & String.Format("{0,14}", FormatNumber(dt_unpaid_bill.Rows(KB_row).Item("Amount"), 2)) & Chr(9) & Chr(9) & dt_unpaid_bill.Rows(KB_row).Item("Transaction_Type").ToString)
                                    End If
                            End Select
                        Next KB_row
                        Log("-------------------------------------------------------------------------------------------------------------------------------")

                        ' The total is summed in SQL over every unpaid row for the account,
                        ' including rows hidden by the flags above.
                        FillTable("select sum(Amount) as total_unpaid from " & TableName & " where KB_ID=@KB_ID and Bill_Status='Unpaid' and Account_Number=@Account_Number", dt_unpaid, connection, New MySqlParameter("@KB_ID", My.Settings.KB_ID), New MySqlParameter("@Account_Number", Account_Number))

                        ' SUM returns one row whose value is DBNull when nothing matches; both
                        ' that case and an empty result show as 0.00.
                        If dt_unpaid.Rows.Count > 0 Then
                            If IsDBNull(dt_unpaid.Rows(0).Item("total_unpaid")) Then
                                Dim dblTotal0 As Decimal = 0
                                TextBox_Total_Unpaid.Text = dblTotal0.ToString("n2")
                            Else
                                Dim dblTotal_unpaid As Decimal = dt_unpaid.Rows(0).Item("total_unpaid")
                                TextBox_Total_Unpaid.Text = dblTotal_unpaid.ToString("n2")
                            End If
                        Else
                            Dim dblTotal_unpaid_0 As Decimal = 0
                            TextBox_Total_Unpaid.Text = dblTotal_unpaid_0.ToString("n2")
                        End If

                        ' The total of all unused advance-payment rows is shown, and it is the
                        ' value subtracted in the balance.
                        FillTable("Select sum(Amount) as advance_payment from " & TableName & " where KB_ID=@KB_ID and Account_Number=@Account_Number and Transaction_Type='Advance Payment' and Bill_Status='Unused'", dt_advance_payment, connection, New MySqlParameter("@KB_ID", My.Settings.KB_ID), New MySqlParameter("@Account_Number", Account_Number))
                        If dt_advance_payment.Rows.Count > 0 Then
                            If IsDBNull(dt_advance_payment.Rows(0).Item("advance_payment")) Then
                                Dim dblTotal0 As Decimal = 0
                                TextBox_Advance_Payment.Text = dblTotal0.ToString("n2")
                            Else
                                Dim dblT1 As Decimal = dt_advance_payment.Rows(0).Item("advance_payment")
                                TextBox_Advance_Payment.Text = dblT1.ToString("n2")
                            End If
                        Else
                            Dim dblTotal0 As Decimal = 0
                            TextBox_Advance_Payment.Text = dblTotal0.ToString("n2")
                        End If

                        ' Balance is unpaid minus advance, parsed back from the "n2" text; e.g.
                        ' "1,500.00" minus "200.00" gives 1,300.00. A negative balance means the
                        ' advance exceeds the unpaid total.
                        Dim dblTotal As Decimal = CDec(TextBox_Total_Unpaid.Text) - CDec(TextBox_Advance_Payment.Text)
                        TextBox_Balance.Text = dblTotal.ToString("n2")
                        Log("Unpaid Bills Total: " & TextBox_Total_Unpaid.Text)
                        Log("Advance Payment: " & TextBox_Advance_Payment.Text)
                        Log("Balance: " & TextBox_Balance.Text)

                        Log("-------------------------------------------------------------------------------------------------------------------------------")

                        ' These boxes are emptied per account so no figure carries into the next
                        ' one; TextBox_Balance keeps the last account's value.
                        TextBox_Advance_Payment.Text = String.Empty
                        TextBox_Account_Number.Text = String.Empty
                        TextBox_Total_Unpaid.Text = String.Empty

                        'Export to notepad
                        dt_vehicles.Reset()
                        ' Reset drops rows and columns. Without it, FillTable would append the
                        ' next account's rows after this one's, and Rows(0) would keep reading
                        ' this account. dt_hoa is left intact for reuse.
                        dt_unpaid_bill.Reset()
                        dt_unpaid.Reset()
                        dt_tenant.Reset()
                        dt_advance_payment.Reset()

                        ' One folder per day, named by today's date in yyyy-MM-dd form;
                        ' CreateDirectory also builds any missing parent folders.
                        Dim folder_location As String
                        folder_location = (System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "AlbeLia®_Files\Billing_Statement\" & DateTime.Now.ToString("yyyy-MM-dd")))
                        If Not System.IO.Directory.Exists(folder_location) Then
                            System.IO.Directory.CreateDirectory(folder_location)
                        End If

                        Dim filename As String
                        ' The owner's names and unit form the file name, e.g.
                        ' Last_First_Unit_No._12.txt.
                        filename = Path.Combine(folder_location, Last_Name & "_" & First_Name & "_Unit_No._" & Unit_Number & ".txt")
                        If Not System.IO.File.Exists(filename) Then
                            System.IO.File.Create(filename).Dispose()
                        End If
                        ' Append is False, so any earlier content is overwritten, and rerunning on
                        ' the same day replaces that account's file.
                        Dim objWriter As New System.IO.StreamWriter(filename, False)
                        objWriter.WriteLine(TextBox_Log.Text)
                        objWriter.Close()
                    Else

                        ' Accounts with no unpaid rows get a "Statement Of Account" with the same
                        ' header and tenant line but no totals, and are still saved as a file.
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        Log(dt_hoa.Rows(0).Item("HOA_Name").ToString)
                        Log("Statement Of Account")
                        Log(" ")
                        Log("As of " & DateTime.Now.ToString)
                        Log(" ")
                        Log("Unit Number: " & Unit_Number)
                        Log("Account Number: " & Account_Number)
                        Log("Owner's Name: " & Last_Name & ", " & First_Name)

                        FillTable("Select * from " & TableName6 & " where KB_ID=@KB_ID and Unit_Number=@Unit_Number and Status='Present Tenant'", dt_tenant, connection, New MySqlParameter("@KB_ID", My.Settings.KB_ID), New MySqlParameter("@Unit_Number", Unit_Number))

                        If dt_tenant.Rows.Count > 0 Then
                            Log("Tenant's Name: " & dt_tenant.Rows(0).Item("Last_Name").ToString & ", " & dt_tenant.Rows(0).Item("First_Name").ToString)
                        Else
                            Log("Tenant's Name: (no tenant)")
                        End If
                        Log(" ")
                        Log("Details:")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        Log("Date" & Chr(9) & Chr(9) & "Transaction" & Chr(9) & "        Amount" & Chr(9) & Chr(9) & "Particulars")
                        Log("    " & Chr(9) & Chr(9) & "Reference")
                        Log("    " & Chr(9) & Chr(9) & "Number")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        Log("(No unpaid bill.)")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")

                        'Export to notepad
                        dt_vehicles.Reset()
                        ' Same per-account reset as in the unpaid branch, needed here too since
                        ' this branch also ends the account.
                        dt_unpaid_bill.Reset()
                        dt_unpaid.Reset()
                        dt_tenant.Reset()
                        dt_advance_payment.Reset()

                        Dim folder_location As String
                        folder_location = (System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "AlbeLia®_Files\Billing_Statement\" & DateTime.Now.ToString("yyyy-MM-dd")))

                        If Not System.IO.Directory.Exists(folder_location) Then
                            System.IO.Directory.CreateDirectory(folder_location)
                        End If

                        Dim filename As String
                        ' Same folder and file-name rule as the unpaid branch, so either layout
                        ' lands under one name per owner and unit.
                        filename = Path.Combine(folder_location, Last_Name & "_" & First_Name & "_Unit_No._" & Unit_Number & ".txt")
                        If Not System.IO.File.Exists(filename) Then
                            System.IO.File.Create(filename).Dispose()
                        End If
                        Dim objWriter As New System.IO.StreamWriter(filename, False)
                        objWriter.WriteLine(TextBox_Log.Text)
                        objWriter.Close()
                    End If
                Else
                    ' Unticked rows produce no file; they only feed the no-selection check after
                    ' the loop.
                    not_selected_total = not_selected_total + 1
                End If
                ' Raised for every row, ticked or not; see the comparison after the loop.
                selected_total = selected_total + 1
                ' Clearing here, after the file is written, is what keeps each file to one
                ' account.
                TextBox_Log.Clear()
            Next

            ' Equal counts mean no row was ticked. The message asks the user to tick one, and the
            ' code then goes on to the summary pass, which logs nothing per row.
            If selected_total = not_selected_total Then
                Me.Cursor = Cursors.Default
                MsgBox("Select an account by ticking the corresponding checkbox in SELECTED column of the datagridview.", MsgBoxStyle.Information, "AlbeLia®")
                TextBox_Log.Clear()
            End If

            ' Empties the log before it is reused for the summary shown to the user.
            TextBox_Log.Clear()

            '-----
            Dim total_selected As Integer

            ' A second pass rebuilds the list of file names from the same ticked rows, in grid
            ' order, and counts them. Both counters keep rising from their first-pass values, so
            ' their equality still means nothing was ticked.
            For Each row In DataGridView_Generate.Rows

                If row.Cells("Selected").Value = True Then
                    Last_Name = row.Cells("Last_name").Value
                    First_Name = row.Cells("First_Name").Value
                    Unit_Number = row.Cells("Unit_Number").Value
                    Log(Last_Name & "_" & First_Name & "_Unit_No._" & Unit_Number & ".txt")
                    total_selected = total_selected + 1
                Else
                    not_selected_total = not_selected_total + 1
                End If
                selected_total = selected_total + 1
            Next
            '-----
            ' Export to notepad
            Dim folderPath As String
            ' Same dated folder as used for the files, recomputed here for the message.
            folderPath = (System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "AlbeLia®_Files\Billing_Statement\" & DateTime.Now.ToString("yyyy-MM-dd")))
            Log("")
            ' total_selected counts ticked rows from the second pass, so it matches the number of
            ' file names listed above it.
            Log(total_selected.ToString & " account/s successfully generated with Billing Statement file and saved in: ")
            Log("")
            Log(folderPath)

            ' With nothing ticked, the "0 account/s" summary just written is cleared, so only the
            ' earlier message remains.
            If selected_total = not_selected_total Then
                TextBox_Log.Clear()
            End If

        Catch ex As Exception
            ' Any failure in a query, cast or file write lands here; Exit Sub still runs the
            ' Finally block before leaving.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation + vbOKOnly, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            ' Runs on success and failure alike, disposing every table and closing the shared
            ' connection.
            dt_vehicles.Dispose()
            dt_unpaid_bill.Dispose()
            dt_unpaid.Dispose()
            dt_hoa.Dispose()
            dt_tenant.Dispose()
            dt_advance_payment.Dispose()
            connection.Close()
        End Try
        ' Reached only on the success path, since the Catch exits first.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' True when the account's first row holds a vehicle count above zero. No row or an empty
    ''' count gives False, so the statement leaves out the parking line.
    ''' </summary>
    Private Shared Function HasVehicles(table As DataTable) As Boolean
        ' AndAlso stops at the first False, so Rows(0) is read only when a row exists, and CDec
        ' runs only when the value's text is non-empty. A DBNull count gives "" and thus False;
        ' "2" gives True and "0" gives False.
        Return table.Rows.Count > 0 AndAlso table.Rows(0)("Vehicles").ToString <> "" AndAlso CDec(table.Rows(0)("Vehicles")) > 0
    End Function

    ''' <summary>
    ''' Runs one parameterized query on the given connection and adds its rows to the table. Table
    ''' and column names must already be in the query text, while values travel only through the
    ''' parameters.
    ''' </summary>
    Private Shared Sub FillTable(query As String, table As DataTable, conn As MySqlConnection, ParamArray parameters() As MySqlParameter)
        Using command As New MySqlCommand(query, conn)
            ' Each call passes new MySqlParameter objects from the caller, added to this command
            ' only.
            command.Parameters.AddRange(parameters)
            Using adapter As New MySqlDataAdapter(command)
                ' Fill adds rows to whatever the table already holds, which is why the caller
                ' resets the per-account tables between accounts.
                adapter.Fill(table)
            End Using
        End Using
    End Sub

End Class
