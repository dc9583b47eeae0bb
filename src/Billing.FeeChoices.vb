' Handlers on the Billing form that react when the user picks a manual bill type or a bill month
' for the account in Textbox_Account_Number. Each fee handler opens the shared connection if it is
' closed and loads the account row from TableName5 by the KB_ID setting and account number. It
' goes on only when that row's Active column is "Yes", then reads rates from TableName2, writes
' the computed amount into the read-only Textbox_Amount and shows GroupBox_Amount. Every handler
' closes the connection in its Finally block, so each query is made within one handler call. The
' electricity picker handler checks TableName for a month already billed and hides the reading
' inputs if it finds one.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports EASendMail
Imports System.Drawing.Printing

Partial Public Class Billing
    Inherits Form

    ''' <summary>
    ''' CheckedChanged fires both when the button is checked and when it is unchecked, so the setup
    ''' above the Try runs in both cases, but the queries run only while Checked is True.
    ''' </summary>
    Private Sub RadioButton_Parking_Fee_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Parking_Fee.CheckedChanged
        Cursor = Cursors.WaitCursor
        Dim dt1 As New DataTable
        Dim dt3 As New DataTable
        Dim dt4 As New DataTable
        Dim dt7 As New DataTable
        Dim dt10 As New DataTable
        ' The amount is cleared and locked before any lookup, so if a later check fails, no stale
        ' amount from another bill type stays in the box.
        Textbox_Amount.Enabled = False
        Textbox_Amount.Text = String.Empty
        Textbox_Remarks.Visible = True
        Label_Remarks.Visible = True
        Label_Amount.Visible = True
        Textbox_Amount.Visible = True
        Button_Cancel.Visible = True
        Try
            ' The connection is shared by the whole form and is closed in Finally, so it is
            ' reopened here on every call.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            If RadioButton_Parking_Fee.Checked = True Then
                ' If no account row matches, Rows(0) throws, and the Catch block shows the error
                ' text instead of opening a bill.
                LoadDB("Select * from " & TableName5 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt3, connection)
                Dim activeState As String = dt3.Rows(0).Item("Active").ToString
                'checking account for active state, if active state ok, then open account for transaction.
                If activeState = "Yes" Then
                    ' Parking fees are recurring monthly bills, so an account whose
                    ' Bill_Monthly_Dues is anything other than "Yes" gets the message in the Else
                    ' branch and no amount.
                    Dim Billing_Monthly_Dues_monthly As String = dt3.Rows(0).Item("Bill_Monthly_Dues").ToString
                    If Billing_Monthly_Dues_monthly = "Yes" Then
                        Dim MsgBox_Answer As Integer
                        ' MessageBox.Show returns a DialogResult, which is stored as an Integer
                        ' and compared with MsgBoxResult values; the comparison works because both
                        ' enums give Yes and No the same numbers.
                        MsgBox_Answer = MessageBox.Show("Parking Fee bills are monthly recurring bills which can also be one-click-generated for all active homeowner who have enrolled vehicle for PAY PARKING using the DASHBOARD GENERATE button.", "Do you want to manually encode Parking Fee bills?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If MsgBox_Answer = MsgBoxResult.Yes Then
                            ' dt4 gets one row for each earlier parking fee bill of this account,
                            ' but only its row count is used below, to choose the picker's
                            ' starting month.
                            LoadDB("select DATE_FORMAT(For_Month_Year, '%Y-%m') as PF_billed_month_year from " & TableName & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "' and Transaction_Type='Parking Fee bill'", dt4, connection)
                            LoadDB("select Parking_Fee_Per_Vehicle from " & TableName2 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "'", dt7, connection)
                            LoadDB("select Vehicles from " & TableName5 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt1, connection)
                            ' dt10 returns two day-precision strings from TableName1:
                            ' Previous_Month_Year_PF itself and the same date one month later, so
                            ' CDate can parse either one straight into the picker.
                            LoadDB("select DATE_FORMAT(DATE_ADD(Previous_Month_Year_PF, INTERVAL +1 month), '%Y-%m-%d') as present_billing_monthPF, DATE_FORMAT(Previous_Month_Year_PF, '%Y-%m-%d') as previous_billing_monthPF from " & TableName1 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt10, connection)

                            ' With earlier parking bills on file, the picker starts one month
                            ' after the stored previous month; with none, it starts on the stored
                            ' month itself, so the first bill covers that month.
                            If dt4.Rows.Count <> 0 Then
                                ' Vehicles is read with CDec, so a null or non-numeric value
                                ' throws into the Catch block, while a count of zero takes the
                                ' Else branch.
                                If CDec(dt1.Rows(0).Item("Vehicles")) > 0 Then
                                    GroupBox_Water_Bill.Visible = False
                                    GroupBox_Electricity_Bill.Visible = False
                                    GroupBox_PF.Visible = True
                                    GroupBox_PF.Enabled = True
                                    GroupBox_MD.Visible = False
                                    GroupBox_Amount.Visible = True
                                    GroupBox_Amount.Enabled = True
                                    GroupBox_Amount.Text = "Parking Fee bill"
                                    Label_Minimum.Visible = False
                                    DateTimePicker_Manual_Parking_Fee.Format = DateTimePickerFormat.Custom
                                    DateTimePicker_Manual_Parking_Fee.CustomFormat = "yyyy-MM"
                                    ' The custom "yyyy-MM" format shows only year and month,
                                    ' though the value set here still carries the day parsed from
                                    ' dt10.
                                    DateTimePicker_Manual_Parking_Fee.Value = CDate(dt10.Rows(0).Item("present_billing_monthPF").ToString)

                                    DateTimePicker_Manual_Parking_Fee.Enabled = True

                                    Textbox_Amount.Enabled = False
                                    ' The amount is the per-vehicle rate times the enrolled
                                    ' vehicle count; for example, a rate of 500 with 2 vehicles
                                    ' gives 1000, shown in the locked box.
                                    Dim total As Decimal = CDec(dt7.Rows(0).Item("Parking_Fee_Per_Vehicle")) * CDec(dt1.Rows(0).Item("Vehicles"))
                                    Textbox_Amount.Text = total.ToString

                                Else
                                    Cursor = Cursors.Default
                                    MsgBox("This particular account has no enrolled vehicle for pay parking.", MsgBoxStyle.Information, "AlbeLia®")

                                    ' Unchecking the radio button raises this handler again before
                                    ' the lines below run; that nested call skips the queries but
                                    ' closes the shared connection in its own Finally, so no query
                                    ' may follow this line.
                                    RadioButton_Parking_Fee.Checked = False
                                    Textbox_Amount.Enabled = False
                                    GroupBox_Water_Bill.Visible = False
                                    GroupBox_Electricity_Bill.Visible = False
                                    GroupBox_PF.Visible = False

                                    GroupBox_MD.Visible = False

                                    GroupBox_Amount.Visible = False

                                End If
                            Else
                                If CDec(dt1.Rows(0).Item("Vehicles")) > 0 Then
                                    GroupBox_Water_Bill.Visible = False
                                    GroupBox_Electricity_Bill.Visible = False
                                    GroupBox_PF.Visible = True
                                    GroupBox_PF.Enabled = True
                                    GroupBox_MD.Visible = False
                                    GroupBox_Amount.Visible = True
                                    GroupBox_Amount.Enabled = True
                                    GroupBox_Amount.Text = "Parking Fee bill"
                                    DateTimePicker_Manual_Parking_Fee.Format = DateTimePickerFormat.Custom
                                    DateTimePicker_Manual_Parking_Fee.CustomFormat = "yyyy-MM"
                                    ' Here no earlier parking bill exists, so the picker is set to
                                    ' previous_billing_monthPF instead of the following month.
                                    DateTimePicker_Manual_Parking_Fee.Value = CDate(dt10.Rows(0).Item("previous_billing_monthPF").ToString)

                                    DateTimePicker_Manual_Parking_Fee.Enabled = True
                                    ' Same computation as in the branch above: rate times
                                    ' vehicles, for example 300 × 3 = 900.
                                    Dim total As Decimal = CDec(dt7.Rows(0).Item("Parking_Fee_Per_Vehicle")) * CDec(dt1.Rows(0).Item("Vehicles"))
                                    Textbox_Amount.Enabled = False
                                    Textbox_Amount.Text = total.ToString

                                Else
                                    Cursor = Cursors.Default
                                    MsgBox("This particular account has no enrolled vehicle for pay parking.", MsgBoxStyle.Information, "AlbeLia®")
                                    ' As in the first branch, this reentrant uncheck reruns the
                                    ' handler's setup and closes the connection, then the lines
                                    ' below hide the fee groups.
                                    RadioButton_Parking_Fee.Checked = False

                                    Textbox_Amount.Enabled = False
                                    GroupBox_Water_Bill.Visible = False
                                    GroupBox_Electricity_Bill.Visible = False
                                    GroupBox_PF.Visible = False

                                    GroupBox_MD.Visible = False

                                    GroupBox_Amount.Visible = False
                                End If

                            End If

                        ElseIf MsgBox_Answer = MsgBoxResult.No Then
                            ' Declining the prompt unchecks the button and hides every fee group,
                            ' which leaves the form as if no bill type had been picked.
                            RadioButton_Parking_Fee.Checked = False
                            Textbox_Amount.Enabled = False
                            GroupBox_Water_Bill.Visible = False
                            GroupBox_Electricity_Bill.Visible = False
                            GroupBox_PF.Visible = False

                            GroupBox_MD.Visible = False

                            GroupBox_Amount.Visible = False
                        End If

                    Else
                        ' This message is shown only for accounts that are active but not set for
                        ' monthly bills; the form controls are left as they were set above.
                        Cursor = Cursors.Default
                        MsgBox("This particular account is set not to be billed with Monthly Recurring Bills. To change this, go to Unit Management and select Yes.", MsgBoxStyle.Information, "AlbeLia®")

                    End If

                Else
                    Cursor = Cursors.Default
                    MsgBox("This particular account is no longer active.", MsgBoxStyle.Information, "AlbeLia®")

                End If
            End If
        Catch ex As Exception
            ' The cursor is reset before the message box so the user is not left with a wait
            ' cursor while reading it.
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")

            connection.Close()
            Exit Sub
        Finally
            ' dt1 and dt3 are disposed here on every exit path, including the Exit Sub in the
            ' Catch block, because Finally still runs.
            dt1.Dispose()
            dt3.Dispose()


            ' The connection is closed again even after the Catch block has closed it; closing an
            ' already closed connection does not throw.
            connection.Close()

        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills the membership fee bill amount from the rate settings in TableName2 for an active
    ''' account, then makes the manual bill button the form's Enter key default.
    ''' </summary>
    Private Sub RadioButton_Membership_Fee_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Membership_Fee.CheckedChanged
        Cursor = Cursors.WaitCursor
        ' The other fee groups are hidden before the lookup, so only the amount group belongs to
        ' this bill type whether or not the account check passes.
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
        Dim dt1 As New DataTable
        Dim dt3 As New DataTable
        Dim dt4 As New DataTable
        Dim dt7 As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            ' Queries run only on the checked transition; the uncheck event still hides the fee
            ' groups above but makes no database call.
            If RadioButton_Membership_Fee.Checked = True Then
                LoadDB("Select * from " & TableName5 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt3, connection)
                Dim activeState As String = dt3.Rows(0).Item("Active").ToString
                'checking account for active state, if active state ok, then open account for transaction.
                If activeState = "Yes" Then
                    LoadDB("select Membership_Fee,Membership_Fixed_Amount from " & TableName2 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "'", dt1, connection)
                    ' Membership_Fixed_Amount chooses between a flat fee and a per-area fee; any
                    ' value other than "Yes" or "No" leaves Textbox_Amount unchanged, which is
                    ' empty only if another handler cleared it.
                    If dt1.Rows(0).Item("Membership_Fixed_Amount").ToString = "Yes" Then
                        Textbox_Amount.Text = CDec(dt1.Rows(0).Item("Membership_Fee")).ToString
                    ElseIf dt1.Rows(0).Item("Membership_Fixed_Amount").ToString = "No" Then
                        ' Per-area pricing multiplies the fee by the account's Unit_Area from dt3;
                        ' for example, 10 per unit of area on an area of 120 gives 1200.
                        Dim Amount_membership As Decimal = CDec(dt1.Rows(0).Item("Membership_Fee")) * CDec(dt3.Rows(0).Item("Unit_Area"))
                        Textbox_Amount.Text = Amount_membership.ToString
                    End If

                    GroupBox_Amount.Visible = True
                    GroupBox_Amount.Enabled = True
                    GroupBox_Amount.Text = "Membership Fee bill"
                    Label_Minimum.Visible = False
                    Textbox_Amount.Enabled = False
                Else
                    Cursor = Cursors.Default
                    MsgBox("This particular account is no longer active.", MsgBoxStyle.Information, "AlbeLia®")

                End If
            End If
            ' Button_Bill_Manual was made visible at the top of this handler, so on any path that
            ' gets here without an exception, Enter is bound to the manual bill button.
            If Button_Bill_Manual.Visible = True Then
                Me.AcceptButton = Button_Bill_Manual
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")

            connection.Close()
            Exit Sub
        Finally
            dt1.Dispose()
            dt3.Dispose()

            dt4.Dispose()
            dt7.Dispose()

            connection.Close()

        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Works like the membership handler but reads New_Tenant_Fee and New_Tenant_Fixed_Amount, so
    ''' the amount is either the flat fee or the fee times Unit_Area.
    ''' </summary>
    Private Sub RadioButton_New_Tenant_Fee_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_New_Tenant_Fee.CheckedChanged
        Cursor = Cursors.WaitCursor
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
        Dim dt1 As New DataTable
        Dim dt3 As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            If RadioButton_New_Tenant_Fee.Checked = True Then
                LoadDB("Select * from " & TableName5 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt3, connection)
                Dim activeState As String = dt3.Rows(0).Item("Active").ToString
                'checking account for active state, if active state ok, then open account for transaction.
                If activeState = "Yes" Then
                    ' Only the KB_ID row of TableName2 is read, and Rows(0) assumes that row
                    ' exists; without it the Catch block shows the error.
                    LoadDB("select New_Tenant_Fee,New_Tenant_Fixed_Amount from " & TableName2 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "'", dt1, connection)
                    If dt1.Rows(0).Item("New_Tenant_Fixed_Amount").ToString = "Yes" Then

                        Textbox_Amount.Text = CDec(dt1.Rows(0).Item("New_Tenant_Fee")).ToString

                    ElseIf dt1.Rows(0).Item("New_Tenant_Fixed_Amount").ToString = "No" Then

                        ' Per-area pricing: for example, a fee of 15 on a Unit_Area of 80 gives
                        ' 1200, shown read-only.
                        Dim Amount_newten As Decimal = CDec(dt1.Rows(0).Item("New_Tenant_Fee")) * CDec(dt3.Rows(0).Item("Unit_Area"))
                        Textbox_Amount.Text = Amount_newten.ToString

                    End If
                    GroupBox_Amount.Visible = True
                    GroupBox_Amount.Enabled = True
                    GroupBox_Amount.Text = "New Tenant Fee bill"
                    Label_Minimum.Visible = False

                    Textbox_Amount.Enabled = False
                Else
                    Cursor = Cursors.Default
                    MsgBox("This particular account is no longer active.", MsgBoxStyle.Information, "AlbeLia®")

                End If
            End If
            If Button_Bill_Manual.Visible = True Then
                Me.AcceptButton = Button_Bill_Manual
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")

            connection.Close()
            Exit Sub
        Finally
            dt1.Dispose()
            dt3.Dispose()

            connection.Close()

        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows the water connection fee from TableName2 as a fixed amount for an active account; no
    ''' area or count factor is applied.
    ''' </summary>
    Private Sub RadioButton_Water_Connection_Fee_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Water_Connection_Fee.CheckedChanged
        Cursor = Cursors.WaitCursor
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
        Dim dt1 As New DataTable
        Dim dt3 As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            If RadioButton_Water_Connection_Fee.Checked = True Then
                LoadDB("Select * from " & TableName5 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt3, connection)
                Dim activeState As String = dt3.Rows(0).Item("Active").ToString
                'checking account for active state, if active state ok, then open account for transaction.
                If activeState = "Yes" Then
                    LoadDB("select Water_Connection_Fee from " & TableName2 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "'", dt1, connection)

                    Textbox_Amount.Enabled = False
                    ' The stored value is copied as text without CDec, so it appears exactly as
                    ' the database returns it, and a null shows as an empty box instead of
                    ' throwing.
                    Textbox_Amount.Text = dt1.Rows(0).Item("Water_Connection_Fee").ToString
                    GroupBox_Amount.Visible = True
                    GroupBox_Amount.Enabled = True
                    GroupBox_Amount.Text = "Water Connection Fee bill"
                    Label_Minimum.Visible = False
                Else
                    Cursor = Cursors.Default
                    MsgBox("This particular account is no longer active.", MsgBoxStyle.Information, "AlbeLia®")

                End If
            End If
            If Button_Bill_Manual.Visible = True Then
                Me.AcceptButton = Button_Bill_Manual
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")

            connection.Close()
            Exit Sub
        Finally
            dt1.Dispose()
            dt3.Dispose()

            connection.Close()

        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens a free-form bill for an active account: the amount box is cleared and editable, and
    ''' the remarks field is hidden.
    ''' </summary>
    Private Sub RadioButton_Others_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Others.CheckedChanged
        Cursor = Cursors.WaitCursor
        GroupBox_Water_Bill.Visible = False
        GroupBox_Electricity_Bill.Visible = False
        GroupBox_PF.Visible = False

        GroupBox_MD.Visible = False

        Button_Bill_Manual.Visible = True
        ' The manual bill button is shown but disabled here and is not enabled anywhere in this
        ' handler.
        Button_Bill_Manual.Enabled = False
        Label_Amount.Visible = True
        Textbox_Amount.Visible = True
        Button_Cancel.Visible = True
        Dim dt3 As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            If RadioButton_Others.Checked = True Then
                LoadDB("Select * from " & TableName5 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt3, connection)
                Dim activeState As String = dt3.Rows(0).Item("Active").ToString
                'checking account for active state, if active state ok, then open account for transaction.
                If activeState = "Yes" Then
                    ' This is the only bill type in this file whose amount the user types, so the
                    ' box is enabled and emptied instead of filled from a rate.
                    Textbox_Amount.Enabled = True
                    Textbox_Amount.Text = String.Empty
                    Textbox_Remarks.Visible = False
                    Label_Remarks.Visible = False
                    GroupBox_Amount.Visible = True
                    GroupBox_Amount.Enabled = True
                    GroupBox_Amount.Text = "Others bill"
                    Label_Minimum.Visible = False
                Else
                    Cursor = Cursors.Default
                    MsgBox("This particular account is no longer active.", MsgBoxStyle.Information, "AlbeLia®")

                End If
            End If
            ' Button_Bill_Manual was made visible above, so Enter is bound to it even while the
            ' button is still disabled.
            If Button_Bill_Manual.Visible = True Then
                Me.AcceptButton = Button_Bill_Manual
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")

            connection.Close()
            Exit Sub
        Finally
            dt3.Dispose()

            connection.Close()

        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs whenever the electricity bill month changes and blocks a month that already has an
    ''' electricity bill by hiding the reading and rate inputs.
    ''' </summary>
    Private Sub DateTimePicker_Manual_Electricity_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker_Manual_Electricity.ValueChanged
        Dim dt1 As New DataTable
        Dim dt2 As New DataTable
        Dim dt4 As New DataTable
        Dim dt5 As New DataTable
        Dim dt6 As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If


            ' dt1 lists the "yyyy-MM" month of every electricity bill for this account; only dt1
            ' is compared below.
            LoadDB("Select DATE_FORMAT(For_Month_Year, '%Y-%m') as Electricity_billed_month_year from " & TableName & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "' and Transaction_Type='Electricity bill'", dt1, connection)
            LoadDB("select Electricity_Previous_Meter_Reading from " & TableName1 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt4, connection)
            LoadDB("select DATE_FORMAT(Previous_Month_Year_Electricity, '%Y-%m') as previous_billing_date_Electricity from " & TableName1 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt5, connection)
            LoadDB("select DATE_FORMAT(DATE_ADD(Previous_Month_Year_Electricity, INTERVAL +1 month), '%Y-%m') as present_billing_date_Electricity from " & TableName1 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt6, connection)

            ' With no electricity bills on file the loop is skipped, so the inputs keep whatever
            ' visibility they had before.
            If dt1.Rows.Count <> 0 Then
                For i As Integer = 0 To dt1.Rows.Count - 1
                    ' Each billed month is compared as a "yyyy-MM" string with the picker month.
                    ' For example, if the rows hold two other months and then the picked month,
                    ' the first two passes show the inputs and the third hides them and stops, so
                    ' any match leaves them hidden.
                    If dt1.Rows(i).Item("Electricity_billed_month_year").ToString = DateTimePicker_Manual_Electricity.Value.ToString("yyyy-MM") Then
                        Cursor = Cursors.Default
                        MsgBox(DateTimePicker_Manual_Electricity.Value.ToString("yyyy-MM") + " Electricity bill is already billed.")
                        CheckBox_Edit_Prev_Electricity.Visible = False
                        CheckBox_Edit_BM_Electricity.Visible = False
                        Label_Previous_Electricity.Visible = False
                        TextBox_Previous_Electricity_Reading.Visible = False
                        Label_Present_Electricity.Visible = False
                        TextBox_Present_Electricity_Reading.Visible = False
                        Label_Consumption_Electricity.Visible = False
                        TextBox_Consumption_Electricity.Visible = False
                        Label_Rate_Electricity.Visible = False
                        TextBox_Rate_Electricity.Visible = False
                        Button_Compute_Electricity.Visible = False
                        Label_Previous_Billing_Electricity.Visible = False
                        TextBox_Billing_Previous_Electricity.Visible = False
                        Label_Bill_Month_Electricity.Visible = False
                        ' Leaving the loop on the first match keeps later non-matching rows from
                        ' showing the inputs again.
                        Exit For
                    Else
                        ' A non-matching row shows every reading and rate control; a later
                        ' matching row still hides them again.
                        CheckBox_Edit_Prev_Electricity.Visible = True
                        CheckBox_Edit_BM_Electricity.Visible = True
                        Label_Previous_Electricity.Visible = True
                        TextBox_Previous_Electricity_Reading.Visible = True
                        Label_Present_Electricity.Visible = True
                        TextBox_Present_Electricity_Reading.Visible = True
                        Label_Consumption_Electricity.Visible = True
                        TextBox_Consumption_Electricity.Visible = True
                        Label_Rate_Electricity.Visible = True
                        TextBox_Rate_Electricity.Visible = True
                        Button_Compute_Electricity.Visible = True
                        Label_Previous_Billing_Electricity.Visible = True
                        TextBox_Billing_Previous_Electricity.Visible = True
                        Label_Bill_Month_Electricity.Visible = True
                    End If

                Next

            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")

            connection.Close()
            Exit Sub
        Finally
            dt1.Dispose()
            dt2.Dispose()


            connection.Close()

        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Ticking the box unlocks the previous reading for manual entry; unticking locks it again
    ''' without restoring the earlier value.
    ''' </summary>
    Private Sub CheckBox_Edit_Prev_Electricity_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Edit_Prev_Electricity.CheckedChanged
        If CheckBox_Edit_Prev_Electricity.Checked = True Then
            TextBox_Previous_Electricity_Reading.Enabled = True
        Else
            TextBox_Previous_Electricity_Reading.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The bill month picker stays disabled until this box is ticked, so its ValueChanged check
    ''' runs on user changes only after this opt-in.
    ''' </summary>
    Private Sub CheckBox_Edit_BM_Electricity_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Edit_BM_Electricity.CheckedChanged
        If CheckBox_Edit_BM_Electricity.Checked = True Then
            DateTimePicker_Manual_Electricity.Enabled = True
        Else
            DateTimePicker_Manual_Electricity.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reruns the form's Load handler with this click's arguments, then calls Groupbox_bill_show,
    ''' in that order.
    ''' </summary>
    Private Sub Button_Cancel_Delete_Click(sender As Object, e As EventArgs) Handles Button_Cancel_Delete.Click
        Billing_Load(sender, e)
        Groupbox_bill_show()

    End Sub

    Private Sub Label_Bill_Month_Water_Click(sender As Object, e As EventArgs) Handles Label_Bill_Month_Water.Click

    End Sub

    ''' <summary>
    ''' Whenever the remarks box becomes empty, the hint text is sent to its window handle through
    ''' SendMessage, so the prompt returns after the user clears the field.
    ''' </summary>
    Private Sub Textbox_Remarks_TextChanged(sender As Object, e As EventArgs) Handles Textbox_Remarks.TextChanged
        If Textbox_Remarks.Text = vbNullString Then
            SendMessage(Textbox_Remarks.Handle, &H1501, 0, "Type here no special character")
        End If
    End Sub

    ''' <summary>
    ''' Same hint handling as the remarks box, applied to the particulars box each time its text
    ''' becomes empty.
    ''' </summary>
    Private Sub TextBox_Particulars_TextChanged(sender As Object, e As EventArgs) Handles TextBox_Particulars.TextChanged
        If TextBox_Particulars.Text = vbNullString Then
            SendMessage(TextBox_Particulars.Handle, &H1501, 0, "Type here no special character")
        End If
    End Sub
End Class
