Imports System.Windows.Forms
Imports System.Threading
Imports EASendMail
Imports MySql.Data.MySqlClient

''' <summary>
''' Confirms the deletion of the billing record selected on the Billing form by asking for a
''' password. If the password matches, it adjusts the account's stored last-billed month where
''' needed, deletes the record, writes a log entry and resets the Billing form.
''' </summary>
Public Class LoginFormBillingDelete

    Private Sub PasswordTextBox_keypress(sender As Object, e As KeyPressEventArgs) Handles PasswordTextBox.KeyPress
        ' Any key other than a digit, backspace or period is swallowed, so typed passwords can
        ' only hold those characters; text pasted into the box is not filtered here.
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or e.KeyChar = ChrW(Keys.Back) Or e.KeyChar = "."c)
    End Sub

    Private Sub PasswordTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PasswordTextBox.Validating
        ' Strips every apostrophe when focus leaves the box, so the text compared in OK_Click
        ' never contains one.
        Me.PasswordTextBox.Text = Me.PasswordTextBox.Text.Replace(Chr(39), "")
    End Sub

    ''' <summary>
    ''' Checks the typed password against the one stored for this KB_ID, then deletes the bill whose
    ''' reference number is shown in Billing.Label_TRN_To_Be_Deleted. For monthly dues, water,
    ''' electricity and parking fee bills, it first compares the bill's month with the account's
    ''' recorded previous month for that bill type. Every other transaction type goes straight to
    ''' the delete.
    ''' </summary>
    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        Dim dt As New DataTable
        Dim Dt_Bill_Type As New DataTable
        Dim Dt_billing_mo_yr As New DataTable
        Dim Dt_previous_mo_yr As New DataTable
        Dim Dt_billing_mo_yr_w As New DataTable
        Dim Dt_previous_mo_yr_w As New DataTable
        Dim Dt_billing_mo_yr_e As New DataTable
        Dim Dt_previous_mo_yr_e As New DataTable
        Dim Dt_billing_mo_yr_p As New DataTable
        Dim Dt_previous_mo_yr_p As New DataTable
        Try
            ' The shared connection is opened only if it is closed, and the Finally block closes
            ' it on every path. Each click therefore starts from a closed connection.
            If connection.State = ConnectionState.Closed Then connection.Open()
            LoadDB("Select Password from " & TableName2 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "'", dt, connection)
            ' Rows(0) assumes the password query returned a row. If it returned none, an exception
            ' is raised and handled by the Catch below. The comparison is exact and
            ' case-sensitive.
            If Me.PasswordTextBox.Text = dt.Rows(0).Item("Password").ToString() Then
                ' Loads the whole row of the bill being deleted. Its Transaction_Type chooses the
                ' branch below, and its Account_Number finds the account row in TableName1.
                LoadDB("Select * from " & TableName & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Transaction_Reference_Number='" & MySqlHelper.EscapeString(Billing.Label_TRN_To_Be_Deleted.Text) & "'", Dt_Bill_Type, connection)
                If Dt_Bill_Type.Rows(0).Item("Transaction_Type").ToString() = "Monthly Dues bill" Then
                    ' Both dates are formatted as '%Y-%m', so the comparison ignores the day. A
                    ' bill dated any day of a month matches a stored value from any day of that
                    ' same month.
                    LoadDB("Select DATE_FORMAT(For_Month_Year, '%Y-%m') as billing_month_year from " & TableName & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Transaction_Reference_Number='" & MySqlHelper.EscapeString(Billing.Label_TRN_To_Be_Deleted.Text) & "'", Dt_billing_mo_yr, connection)
                    LoadDB("Select DATE_FORMAT(Previous_Month_Year_MD, '%Y-%m') as previous_month_year from " & TableName1 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Dt_Bill_Type.Rows(0).Item("Account_Number").ToString()) & "'", Dt_previous_mo_yr, connection)
                    ' If the stored month is NULL, DATE_FORMAT returns NULL. That value becomes an
                    ' empty string, which never equals a real bill month, so no update happens.
                    If Dt_billing_mo_yr.Rows(0).Item("billing_month_year").ToString() = Dt_previous_mo_yr.Rows(0).Item("previous_month_year").ToString() Then
                        ' When the deleted bill is for the month recorded as the account's last
                        ' billed month, that marker is reset. The new value is FirstDayOfMonth of
                        ' the current time, written as yyyy-MM-dd. Bills for other months leave
                        ' the marker unchanged.
                        ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_MD='" & FirstDayOfMonth(DateTime.Now).ToString("yyyy-MM-dd") & "' where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Dt_Bill_Type.Rows(0).Item("Account_Number").ToString()) & "'", connection)
                    End If
                ElseIf Dt_Bill_Type.Rows(0).Item("Transaction_Type").ToString() = "Water bill" Then
                    ' Same check and reset as the monthly dues branch, but against
                    ' Previous_Month_Year_Water. The electricity and parking fee branches below
                    ' use their own columns in the same way.
                    LoadDB("Select DATE_FORMAT(For_Month_Year, '%Y-%m') as billing_month_year from " & TableName & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Transaction_Reference_Number='" & MySqlHelper.EscapeString(Billing.Label_TRN_To_Be_Deleted.Text) & "'", Dt_billing_mo_yr_w, connection)
                    LoadDB("Select DATE_FORMAT(Previous_Month_Year_Water, '%Y-%m') as previous_month_year from " & TableName1 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Dt_Bill_Type.Rows(0).Item("Account_Number").ToString()) & "'", Dt_previous_mo_yr_w, connection)
                    If Dt_billing_mo_yr_w.Rows(0).Item("billing_month_year").ToString() = Dt_previous_mo_yr_w.Rows(0).Item("previous_month_year").ToString() Then
                        ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_Water='" & FirstDayOfMonth(DateTime.Now).ToString("yyyy-MM-dd") & "' where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Dt_Bill_Type.Rows(0).Item("Account_Number").ToString()) & "'", connection)
                    End If
                ElseIf Dt_Bill_Type.Rows(0).Item("Transaction_Type").ToString() = "Electricity bill" Then
                    LoadDB("Select DATE_FORMAT(For_Month_Year, '%Y-%m') as billing_month_year from " & TableName & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Transaction_Reference_Number='" & MySqlHelper.EscapeString(Billing.Label_TRN_To_Be_Deleted.Text) & "'", Dt_billing_mo_yr_e, connection)
                    LoadDB("Select DATE_FORMAT(Previous_Month_Year_Electricity, '%Y-%m') as previous_month_year from " & TableName1 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Dt_Bill_Type.Rows(0).Item("Account_Number").ToString()) & "'", Dt_previous_mo_yr_e, connection)
                    If Dt_billing_mo_yr_e.Rows(0).Item("billing_month_year").ToString() = Dt_previous_mo_yr_e.Rows(0).Item("previous_month_year").ToString() Then
                        ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_Electricity='" & FirstDayOfMonth(DateTime.Now).ToString("yyyy-MM-dd") & "' where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Dt_Bill_Type.Rows(0).Item("Account_Number").ToString()) & "'", connection)
                    End If
                ElseIf Dt_Bill_Type.Rows(0).Item("Transaction_Type").ToString() = "Parking Fee bill" Then
                    LoadDB("Select DATE_FORMAT(For_Month_Year, '%Y-%m') as billing_month_year from " & TableName & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Transaction_Reference_Number='" & MySqlHelper.EscapeString(Billing.Label_TRN_To_Be_Deleted.Text) & "'", Dt_billing_mo_yr_p, connection)
                    LoadDB("Select DATE_FORMAT(Previous_Month_Year_PF, '%Y-%m') as previous_month_year from " & TableName1 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Dt_Bill_Type.Rows(0).Item("Account_Number").ToString()) & "'", Dt_previous_mo_yr_p, connection)
                    If Dt_billing_mo_yr_p.Rows(0).Item("billing_month_year").ToString() = Dt_previous_mo_yr_p.Rows(0).Item("previous_month_year").ToString() Then
                        ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_PF='" & FirstDayOfMonth(DateTime.Now).ToString("yyyy-MM-dd") & "' where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(Dt_Bill_Type.Rows(0).Item("Account_Number").ToString()) & "'", connection)
                    End If
                End If
                ' The delete runs only after the month checks, because those checks read
                ' For_Month_Year from the very row removed here.
                ExecuteNonQuery("delete from " & TableName & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Transaction_Reference_Number='" & MySqlHelper.EscapeString(Billing.Label_TRN_To_Be_Deleted.Text) & "'", connection)

                'insert to log

                Log("TRN " & Billing.Label_TRN_To_Be_Deleted.Text & " " & Dt_Bill_Type.Rows(0).Item("Transaction_Type").ToString() & " deleted.")
                ' Log first appends the message to Billing.TextBox_Log. The entire textbox content
                ' is then stored as one log row, with the current time formatted for the database.
                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(Billing.TextBox_Log.Text) & "')", connection)
                ' Clearing the textbox after saving stops the next deletion from storing this
                ' entry a second time.
                Billing.TextBox_Log.Clear()

                MsgBox("Record deleted successfully.", MsgBoxStyle.Information, "AlbeLia®")
                ' The dialog is closed before the Billing form is reloaded and its controls are
                ' reset.
                Me.Close()
                ' Reloads the Billing form's data so the deleted record no longer appears in it.
                Billing.Billing_Load(sender, e)
                ' Hides the delete panel and unchecks every bill-type radio button, so no type
                ' stays selected after the reload.
                Billing.GroupBox_Delete_Billing.Visible = False
                Billing.RadioButton_Electricity.Checked = False
                Billing.RadioButton_Water.Checked = False
                Billing.RadioButton_Parking_Fee.Checked = False
                Billing.RadioButton_Electricity_Connection_Fee.Checked = False
                Billing.RadioButton_Water_Connection_Fee.Checked = False
                Billing.RadioButton_Monthly_Dues.Checked = False
                Billing.RadioButton_Membership_Fee.Checked = False
                Billing.RadioButton_New_Tenant_Fee.Checked = False
                Billing.RadioButton_Others.Checked = False
            Else
                ' A wrong password closes the dialog without any retry. Focus goes back to the
                ' Delete button, so the user has to start the deletion again.
                MsgBox("Wrong Password!", MsgBoxStyle.Exclamation, "AlbeLia®")
                Me.Close()
                Billing.Button_Delete.Focus()
            End If
        Catch ex As Exception
            ' Every failure is reported with the same connectivity hint, including an empty query
            ' result that Rows(0) could not read.
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
        Finally
            dt.Dispose()
            Dt_Bill_Type.Dispose()
            Dt_billing_mo_yr.Dispose()
            Dt_previous_mo_yr.Dispose()
            Dt_billing_mo_yr_e.Dispose()
            Dt_previous_mo_yr_e.Dispose()
            Dt_billing_mo_yr_p.Dispose()
            Dt_previous_mo_yr_p.Dispose()
            ' Closing here returns the shared connection to a closed state for the next caller.
            connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Cancel resets the Billing form the same way as a successful delete does, except that the
    ''' delete panel is left visible.
    ''' </summary>
    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()
        Billing.Billing_Load(sender, e)
        Billing.RadioButton_Electricity.Checked = False
        Billing.RadioButton_Water.Checked = False
        Billing.RadioButton_Parking_Fee.Checked = False
        Billing.RadioButton_Electricity_Connection_Fee.Checked = False
        Billing.RadioButton_Water_Connection_Fee.Checked = False
        Billing.RadioButton_Monthly_Dues.Checked = False
        Billing.RadioButton_Membership_Fee.Checked = False
        Billing.RadioButton_New_Tenant_Fee.Checked = False
        Billing.RadioButton_Others.Checked = False
    End Sub

    Private Sub LoginFormBillingDelete_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The saved password is filled in only when the Remember setting is exactly "Yes".
        ' Otherwise the box is cleared and given focus for typing.
        If My.Settings.Remember = "Yes" Then
            Me.PasswordTextBox.Text = My.Settings.Password
        Else
            Me.PasswordTextBox.Text = String.Empty
            Me.PasswordTextBox.Focus()
        End If
    End Sub

    Private Sub LoginFormBillingDelete_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Whenever this dialog closes, the unittransaction form is set to open centred on screen
        ' in its normal window state.
        unittransaction.StartPosition = FormStartPosition.CenterScreen
        unittransaction.WindowState = FormWindowState.Normal
    End Sub

    '/////////////////////////////////////////////////////////////////////
    '// Delegate for GUI access from non GUI thread
    '/////////////////////////////////////////////////////////////////////
    Delegate Sub dLogger(ByVal str As String)

    '/////////////////////////////////////////////////////////////////////
    '//Method for logging information.
    '//The last character is set to Select character of TextBox.
    '//This will make the TextBox automatically scroll to the bottom
    '//every time it is updated
    '/////////////////////////////////////////////////////////////////////
    Private Sub Log(ByVal str As String)
        'If the call is comming from a different thread then the one 
        'creating the TextBox it will return TRUE
        If Billing.TextBox_Log.InvokeRequired Then
            'initialize the delegate.. remeber the dLogger delegate 
            'expects a single String parameter and returns VOID 
            Dim d = New dLogger(AddressOf Log)
            'using invoke we can access a GUI control from a non GUI thread.
            'use d as function and the params as parameters
            Billing.TextBox_Log.Invoke(d, New Object() {str})
        Else
            'if invoke not required.. we can access it directly.
            Billing.TextBox_Log.AppendText(str + vbNewLine)
            ' AppendText has just added text, so TextLength - 1 is never negative here.
            Billing.TextBox_Log.Select(Billing.TextBox_Log.TextLength - 1, 0)
            Billing.TextBox_Log.ScrollToCaret()
        End If
    End Sub

    Private Sub CheckBox_Show_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Show.CheckedChanged
        If CheckBox_Show.Checked = True Then
            ' A PasswordChar of ChrW(0) shows the text as typed. Unchecking the box masks each
            ' character with '*' again.
            PasswordTextBox.PasswordChar = ChrW(0)
        Else
            PasswordTextBox.PasswordChar = "*"c
        End If
    End Sub

End Class
