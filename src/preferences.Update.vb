Imports MySql.Data.MySqlClient
Imports EASendMail

Partial Public Class preferences
    Inherits Form


    ''' <summary>
    ''' Saves the preferences one section at a time, in a fixed order: association name, Gmail
    ''' account, app password, officer incentive, then the monthly dues, water, electricity,
    ''' parking, membership, new tenant and other bills. Each section is written to TableName2 as
    ''' soon as it passes its own checks. A refusal in a later section (a message box followed by
    ''' Exit Sub) therefore leaves every earlier section already saved. Each change that is written
    ''' is followed by a row in TableName4 built from TextBox_Log. BackgroundWorker2 starts only
    ''' when every section has passed.
    ''' </summary>
    Private Sub Button_Preferences_Update_Click(sender As Object, e As EventArgs) Handles Button_Preferences_Update.Click

        ' do_next is never reassigned in this method, so each "Checked = do_next" test below
        ' behaves like "Checked = True".
        Dim do_next As Boolean = True
        ' The wait cursor and Label_Connecting stay up until some path resets them. Each
        ' validation exit below resets both before showing its message box.
        Cursor = Cursors.WaitCursor
        ' All of the reads and writes below run one after another on the thread that raised the
        ' click. The handler does not return until every section has been saved or one of them has
        ' refused. Showing the label first lets the user see that a save has started before the
        ' first query, the read of the settings row, begins.
        Label_Connecting.Visible = True
        ' return_data is declared outside Try so that the Finally block can dispose it on every
        ' way out. It starts empty and receives the settings row from the LoadDB call below.
        Dim return_data As New DataTable
        Try

            ' The connection is opened only when it is closed. The Finally block closes it again
            ' at the end of every path.
            If connection.State = ConnectionState.Closed Then
                ' Any state other than Closed, such as Open, skips this call, and the existing
                ' connection is used as it stands. If the server cannot be reached, Open throws
                ' before anything is read or written, and control passes straight to Catch.
                connection.Open()
            End If

            ' The current settings row is read once, before anything is written. Every "has this
            ' changed" test below compares against this snapshot, not against values written
            ' earlier in this click. If no row matches KB_ID, the first Rows(0) access throws and
            ' the Catch block shows its message instead.
            LoadDB("select * from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", return_data, connection)

            ' Only an exactly empty box is refused, so a name made only of spaces passes. The
            ' check comes after the read above, so the database is queried even when the name is
            ' missing.
            If TextBox_HOA_Name.Text = String.Empty Then
                Label_Connecting.Visible = False
                Cursor = Cursors.Default
                ' MsgBoxStyle.Information shows a single OK button, so the user can only
                ' acknowledge the message. Once the dialog closes, focus moves to the field that
                ' caused the refusal so it can be corrected before the button is clicked again.
                MsgBox("Name of association is required.", MsgBoxStyle.Information, "AlbeLia®")
                ' SelectAll runs before Focus so that the whole text of the box is highlighted
                ' when it receives focus, and the next keystroke replaces it. An empty box has
                ' nothing to highlight, so only the focus change matters. Every other validation
                ' exit in this handler follows the same two steps for its own box.
                TextBox_HOA_Name.SelectAll()
                TextBox_HOA_Name.Focus()
                ' Nothing has been written yet on this path, because the only database call so far
                ' is the read. Exit Sub still passes through Finally, which disposes the snapshot
                ' table and closes the connection.
                Exit Sub
            End If

            ' The name is written only when it differs from the snapshot. Saving an unchanged name
            ' adds no log row.
            If TextBox_HOA_Name.Text <> return_data.Rows(0)("HOA_Name").ToString Then
                ' MySqlHelper.EscapeString escapes characters such as single quotes and
                ' backslashes, so a name containing an apostrophe stays inside the quoted literal.
                ' The WHERE clause targets the same KB_ID row the snapshot came from, so the
                ' update and every later comparison concern one settings row.
                ExecuteNonQuery("update " & TableName2 & " set HOA_Name='" & MySqlHelper.EscapeString(TextBox_HOA_Name.Text) & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                Log("Association name updated.")
                ' The insert stores whatever TextBox_Log holds at this moment, so Log must run
                ' before it. Clearing the box afterwards gives the next section's entry a fresh
                ' start. Log_Date is local time from Date.Now, in the yyyy-MM-dd HH:mm:ss form
                ' that MySQL accepts for DATETIME values.
                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                TextBox_Log.Clear()
            End If

            ' The association name may already be saved at this point, and stopping here does not
            ' roll it back.
            If TextBox_Gmail_ID.Text = String.Empty Then
                Cursor = Cursors.Default
                Label_Connecting.Visible = False
                MsgBox("Gmail account is required.", MsgBoxStyle.Information, "AlbeLia®")
                TextBox_Gmail_ID.SelectAll()
                TextBox_Gmail_ID.Focus()
                Exit Sub
            End If

            ' Under VB's default binary string comparison this test is exact. A change in the
            ' letter case of the address alone counts as a difference and is written and logged.
            ' Leading or trailing spaces also count, since neither side is trimmed before the
            ' comparison.
            If TextBox_Gmail_ID.Text <> return_data.Rows(0)("Gmail_ID").ToString Then
                ' Only Gmail_ID changes in this statement. App_Password is handled in the next
                ' section. A new account saved with an empty password box is therefore written
                ' here, the password step then refuses, and the new account stays stored with the
                ' old password.
                ExecuteNonQuery("update " & TableName2 & " set Gmail_ID='" & MySqlHelper.EscapeString(TextBox_Gmail_ID.Text) & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                ' Unlike the other fields, this log line carries the new account address.
                Log("Gmail Account updated to " & TextBox_Gmail_ID.Text)
                ' The log text now includes the address the user typed, so it is escaped like
                ' every other log insert to keep any quote inside the literal. Each log row
                ' carries the same KB_ID as the settings row it describes.
                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                TextBox_Log.Clear()
            End If

            ' An empty app password stops the save. Name and account changes above are already
            ' written.
            If TextBox_App_Password.Text = String.Empty Then
                Cursor = Cursors.Default
                Label_Connecting.Visible = False
                MsgBox("App Password is required.", MsgBoxStyle.Information, "AlbeLia®")
                TextBox_App_Password.SelectAll()
                TextBox_App_Password.Focus()
                ' By this point the name and account have passed their empty checks and may
                ' already be written. The password is the third required field in the fixed order.
                ' The incentive and bill sections that follow are reached only when it is present.
                Exit Sub
            End If

            ' The password is compared as plain text against the stored App_Password.
            If TextBox_App_Password.Text <> return_data.Rows(0)("App_Password").ToString Then
                ' Neither side is trimmed, so a password that differs from the stored one only by
                ' a trailing space still counts as a change and is written. The new value is
                ' escaped like the name and account, so quotes in it stay inside the literal.
                ExecuteNonQuery("update " & TableName2 & " set App_Password='" & MySqlHelper.EscapeString(TextBox_App_Password.Text) & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                ' The log text does not include the password value.
                Log("App Password updated.")
                ' Each insert calls Date.Now again, so log rows written within one click can carry
                ' different seconds if the queries take time. For example, a click that changes
                ' the name at 10:15:59 and the password a moment later may store 10:15:59 and then
                ' 10:16:00.
                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                TextBox_Log.Clear()
            End If

            ' This checkbox works the other way round from the bill checkboxes. Unchecked is the
            ' state that turns the incentive on or keeps its amount current, and checked turns it
            ' off (see the Else branch further down).
            If CheckBox_OMI.Checked = False Then
                ' The inner test chooses activation only when the stored OMI value is exactly
                ' "No". Any other stored value, whether "Yes", empty or something else, takes the
                ' Else path. That path treats the incentive as already on and looks only for an
                ' amount change.
                If return_data.Rows(0)("OMI").ToString = "No" Then
                    If TextBox_Incentive.Text = String.Empty Then
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("Officer monthly incentive is required.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_Incentive.SelectAll()
                        TextBox_Incentive.Focus()
                        ' Refusing here leaves the name, account and password changes from this
                        ' click already written. The OMI flag is untouched, since the activation
                        ' update comes later.
                        Exit Sub
                    End If
                    ' TrimEnd removes every trailing dot, so "250." and "250.." both become "250".
                    ' A decimal such as "250.5" is left unchanged.
                    Dim temp_string As String = TextBox_Incentive.Text
                    temp_string = temp_string.TrimEnd(".")
                    ' The trimmed text goes straight into officer_incentive_amount, and the range
                    ' test below compares it with numbers. Text such as "abc" or "12a" cannot pass
                    ' that test. The exception it raises is handled by Catch, so the user sees the
                    ' exception message rather than one of the incentive messages.
                    officer_incentive_amount = temp_string
                    ' "0" and "-5" fail the first test and get the greater-than-zero message.
                    ' "99999" and "120000" fail the second and get the too-much message. "500" and
                    ' "250.5" pass. The If expression inside MsgBox tests the value again to pick
                    ' one of the two messages, so this one exit serves both limits.
                    If officer_incentive_amount <= 0 OrElse officer_incentive_amount >= 99999 Then
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox(If(officer_incentive_amount <= 0, "Officer monthly incentive amount should be greater than zero.", "Officer monthly incentive amount is too much."), MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_Incentive.SelectAll()
                        TextBox_Incentive.Focus()
                        Exit Sub
                    End If

                    ' The amount and OMI='Yes' are written in one update, before the residents'
                    ' start months are set.
                    ExecuteNonQuery("update " & TableName2 & " set Officer_Monthly_Incentive='" & officer_incentive_amount & "',OMI='Yes' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                    ' return_data3 holds the active residents for this KB_ID and is read after the
                    ' settings update has already set OMI to "Yes". If this select throws, the
                    ' incentive is on in TableName2 while no resident start months have been set.
                    Dim return_data3 As New DataTable
                    ' Only residents with Active='Yes' get a start month. Inactive residents keep
                    ' whatever TableName1 row they already have.
                    LoadDB("select * from " & TableName5 & " where Active='Yes' and KB_ID='" & My.Settings.KB_ID & "'", return_data3, connection)
                    ' With no active residents the loop is skipped and nothing is written to
                    ' TableName1. The activation is still logged below, because the log steps sit
                    ' outside this If.
                    If return_data3.Rows.Count > 0 Then
                        ' Each resident costs two statements: a select, then an update or an
                        ' insert. For example, 50 active residents mean 100 round trips on the one
                        ' connection before the log row is written. All of them use the same KB_ID
                        ' in their WHERE clauses.
                        For row_index = 0 To return_data3.Rows.Count - 1
                            ' A new table is created for each resident, so the Count test below
                            ' runs against a table filled only by this resident's lookup.
                            Dim return_data2 As New DataTable
                            ' The select decides between updating the resident's existing
                            ' TableName1 row and inserting a new one. A new row carries the unit,
                            ' account number and name. In an existing row, the other
                            ' Previous_Month_Year columns are left alone.
                            LoadDB("select Previous_Month_Year_OMI from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(return_data3.Rows(row_index)("Account_Number").ToString) & "'", return_data2, connection)
                            ' The row count is the only test. If no row exists, an insert creates
                            ' one. If several TableName1 rows share this KB_ID and account number,
                            ' the update in this branch changes every one of them.
                            If return_data2.Rows.Count > 0 Then
                                ' The start month comes from FirstDayOfMonth(Date.Now), formatted
                                ' as yyyy-MM-dd. It follows the local clock at the moment of the
                                ' click.
                                ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_OMI='" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "'and Account_Number='" & MySqlHelper.EscapeString(return_data3.Rows(row_index)("Account_Number").ToString) & "'", connection)
                            Else
                                ' The insert sets only the identity columns and this one start
                                ' month. The other columns of the new row get whatever TableName1
                                ' supplies for omitted columns.
                                ExecuteNonQuery("insert into " & TableName1 & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Previous_Month_Year_OMI) values ('" & My.Settings.KB_ID & "','" & MySqlHelper.EscapeString(return_data3.Rows(row_index)("Unit_Number").ToString) & "','" & MySqlHelper.EscapeString(return_data3.Rows(row_index)("Account_Number").ToString) & "','" & MySqlHelper.EscapeString(return_data3.Rows(row_index)("First_Name").ToString) & "','" & MySqlHelper.EscapeString(return_data3.Rows(row_index)("Last_Name").ToString) & "','" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") & "')", connection)
                            End If
                        Next
                    End If
                    ' The log row is written only after all residents are processed. An exception
                    ' partway through the loop skips it, even though the amount, the flag and some
                    ' residents' months are already written.
                    Log("Officer Monthly Incentive is activated.")
                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                    TextBox_Log.Clear()
                Else
                    ' When the incentive is already on, only a textual difference from the stored
                    ' amount leads to a write. The same amount written differently (for example a
                    ' stored "500.00" against a typed "500") counts as a change and is logged
                    ' again. Residents' start months are not touched when only the amount changes.
                    If return_data.Rows(0)("Officer_Monthly_Incentive").ToString <> TextBox_Incentive.Text Then

                        ' Clearing the box while the incentive is on reaches this message, because
                        ' an empty text differs from any non-empty stored amount and so passes the
                        ' change test above. When the stored amount is itself empty, an empty box
                        ' counts as unchanged and nothing in this block runs.
                        If TextBox_Incentive.Text = String.Empty Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Officer monthly incentive amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Incentive.SelectAll()
                            TextBox_Incentive.Focus()
                            Exit Sub
                        End If

                        Dim temp_string As String = TextBox_Incentive.Text
                        temp_string = temp_string.TrimEnd(".")
                        ' The same trailing-dot trim as on activation applies, so a typed "750."
                        ' is checked and stored as 750. The comparison with the snapshot above,
                        ' however, used the untrimmed text.
                        officer_incentive_amount = temp_string
                        ' Here the lower and upper limits are tested in two separate steps, each
                        ' with its own message, while activation tests both in one condition. The
                        ' accepted range is the same on both paths: above 0 and below 99999.
                        If officer_incentive_amount <= 0 Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Officer monthly incentive amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Incentive.SelectAll()
                            TextBox_Incentive.Focus()
                            Exit Sub
                        End If

                        ' Only amounts below 99999 are accepted. 99999 itself and anything above
                        ' it are refused, and focus returns to the box.
                        If officer_incentive_amount < 99999 Then
                            ' OMI is written as "Yes" in the same statement as the amount. A
                            ' stored flag other than "No", such as an empty one, that reached this
                            ' path therefore becomes "Yes" once a new amount is saved.
                            ExecuteNonQuery("update " & TableName2 & " set Officer_Monthly_Incentive='" & officer_incentive_amount & "',OMI='Yes' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                            Log("Officer monthly incentive amount is updated.")
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                            TextBox_Log.Clear()
                        Else
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            ' For example, typing 120000 while the incentive is on ends here. The
                            ' stored amount keeps its previous value, and no log row is written
                            ' for the incentive.
                            MsgBox("Officer monthly incentive amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Incentive.SelectAll()
                            TextBox_Incentive.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Else
                ' A write happens only when the stored flag is "Yes". Saving repeatedly with the
                ' box checked therefore logs the deactivation once. The amount is zeroed together
                ' with the flag.
                If return_data.Rows(0)("OMI").ToString = "Yes" Then
                    officer_incentive_amount = 0
                    ' Residents' Previous_Month_Year_OMI values are not changed when the incentive
                    ' is switched off. A later activation sets them again for every active
                    ' resident, so the values left behind here are overwritten then.
                    ExecuteNonQuery("update " & TableName2 & " set Officer_Monthly_Incentive='" & officer_incentive_amount & "',OMI='No' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                    Log("Officer Monthly Incentive is deactivated.")
                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                    TextBox_Log.Clear()
                End If
            End If

            ' This test runs only after the name, account, password and incentive have been
            ' written, so refusing here does not undo those. The officer incentive checkbox is not
            ' part of this group.
            If CheckBox_Monthly_Dues.Checked = False And CheckBox_Water.Checked = False And CheckBox_Electricity.Checked = False And CheckBox_Parking.Checked = False And CheckBox_Membership.Checked = False And CheckBox_New_Tenant.Checked = False And CheckBox_Other.Checked = False Then
                Label_Connecting.Visible = False
                Cursor = Cursors.Default
                ' No text box takes focus on this exit, because the missing input is a checkbox
                ' choice rather than a value in any one field.
                MsgBox("Kindly select at least one bill type.", MsgBoxStyle.Information, "AlbeLia®")
                Exit Sub
            End If

            ' Monthly dues has two modes: a fixed amount per unit (FA) or a rate per square meter
            ' (PSM). If neither radio button is checked, nothing is written for monthly dues.
            ' Membership and new tenant, by contrast, ask the user to pick a mode.
            If CheckBox_Monthly_Dues.Checked = do_next Then
                ' Monthly_Dues_Fixed_Amount records which mode Monthly_Dues is in: "Yes" for FA,
                ' "No" for PSM.
                If RadioButton_Monthly_Dues_FA.Checked = True Then
                    ' Turning the bill on validates the amount, writes it together with both
                    ' flags, and then sets every active resident's Previous_Month_Year_MD start
                    ' month.
                    If return_data.Rows(0)("Monthly_Dues_Bill").ToString = "No" Then
                        ' Turning the bill on requires an amount in the fixed-amount box. The
                        ' amount in the snapshot is not consulted on this path, so the value in
                        ' the box is what gets saved.
                        If TextBox_Monthly_Dues_FA.Text = String.Empty Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Monthly dues fixed amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Monthly_Dues_FA.SelectAll()
                            TextBox_Monthly_Dues_FA.Focus()
                            Exit Sub
                        End If
                        ' monthly_dues_bill and monthly_dues_fixed_amount are not local to this
                        ' handler, and they are set before the amount is validated. After a
                        ' refusal below they hold "Yes" even though nothing for monthly dues
                        ' reached the table.
                        monthly_dues_bill = "Yes"
                        monthly_dues_fixed_amount = "Yes"
                        Dim temp_dues_string As String = TextBox_Monthly_Dues_FA.Text
                        temp_dues_string = temp_dues_string.TrimEnd(".")
                        ' The update below writes monthly_dues_amount, not the raw box text, so a
                        ' trailing dot typed in the box never reaches the Monthly_Dues column.
                        monthly_dues_amount = temp_dues_string
                        ' Zero and negative amounts get the "greater than zero" message, and 99999
                        ' or above gets "too much". For example, "1500." trims to 1500 and is
                        ' accepted.
                        If monthly_dues_amount > 0 Then
                            ' The fixed-amount ceiling of 99999 is ten times the per-square-meter
                            ' ceiling of 9999 used in the PSM branch. So 12000 is a valid fixed
                            ' amount but would be refused as a rate.
                            If monthly_dues_amount < 99999 Then
                                ' Amount, bill flag and mode flag go out in one statement, so the
                                ' settings row never shows the bill on without its amount. This
                                ' write comes before the resident loop. An exception in the loop
                                ' therefore leaves the bill on with only some start months set.
                                ExecuteNonQuery("update " & TableName2 & " set Monthly_Dues='" & monthly_dues_amount & "',Monthly_Dues_Bill='" & monthly_dues_bill & "',Monthly_Dues_Fixed_Amount='" & monthly_dues_fixed_amount & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)

                                ' Start months are set only when the bill is turned on. Later
                                ' amount changes in the Else branch leave them as they are.
                                Dim return_data5 As New DataTable
                                ' Residents are read only after the settings update, and only
                                ' those with Active='Yes'. This table is local to this branch, so
                                ' each bill activated in the same click reads the resident list
                                ' again for itself.
                                LoadDB("select * from " & TableName5 & " where Active='Yes' and KB_ID='" & My.Settings.KB_ID & "'", return_data5, connection)
                                If return_data5.Rows.Count > 0 Then
                                    ' The TableName1 lookup matches on KB_ID and Account_Number
                                    ' only. Unit_Number and the names play no part in deciding
                                    ' whether a resident already has a row.
                                    For row_index = 0 To return_data5.Rows.Count - 1
                                        Dim return_data4 As New DataTable
                                        LoadDB("select Previous_Month_Year_MD from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Account_Number").ToString) & "'", return_data4, connection)
                                        If return_data4.Rows.Count > 0 Then
                                            ' An existing row keeps all its other columns,
                                            ' including the start months of the other bills. Only
                                            ' Previous_Month_Year_MD is replaced, whatever it held
                                            ' before.
                                            ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_MD='" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Account_Number").ToString) & "'", connection)
                                        Else
                                            ' Unit number, account number and names are copied
                                            ' from the TableName5 row through ToString, so a
                                            ' database NULL in any of them becomes an empty string
                                            ' in the new TableName1 row. Each value is escaped
                                            ' separately before going into its quoted literal.
                                            ExecuteNonQuery("insert into " & TableName1 & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Previous_Month_Year_MD) values ('" & My.Settings.KB_ID & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Unit_Number").ToString) & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Account_Number").ToString) & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("First_Name").ToString) & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Last_Name").ToString) & "','" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") & "')", connection)
                                        End If
                                    Next
                                End If

                                ' The activation is logged once, after every active resident has
                                ' been handled, not once per resident.
                                Log("Monthly dues bill is activated.")
                                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                                TextBox_Log.Clear()
                            Else
                                Label_Connecting.Visible = False
                                Cursor = Cursors.Default
                                ' This exit is reached for 99999 and above. The update above did
                                ' not run, so Monthly_Dues_Bill is still "No" in the table, and
                                ' the next click takes the activation path again.
                                MsgBox("Monthly dues fixed amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                TextBox_Monthly_Dues_FA.SelectAll()
                                TextBox_Monthly_Dues_FA.Focus()
                                Exit Sub
                            End If
                        Else
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            ' Zero and negative amounts, such as "0" or "-100", end here, and the
                            ' monthly dues bill stays off in the table.
                            MsgBox("Monthly dues fixed amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Monthly_Dues_FA.SelectAll()
                            TextBox_Monthly_Dues_FA.Focus()
                            Exit Sub
                        End If

                    Else
                        ' When the bill is already on, only the amount text is compared against
                        ' the snapshot. An unchanged amount skips all checks and writes nothing.
                        If return_data.Rows(0)("Monthly_Dues").ToString <> TextBox_Monthly_Dues_FA.Text Then
                            ' An empty box differs from any non-empty stored amount. Erasing the
                            ' amount while the bill is on therefore leads to the required message
                            ' below rather than to a silent skip.
                            If TextBox_Monthly_Dues_FA.Text = String.Empty Then
                                Label_Connecting.Visible = False
                                Cursor = Cursors.Default
                                MsgBox("Monthly dues fixed amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                                TextBox_Monthly_Dues_FA.SelectAll()
                                TextBox_Monthly_Dues_FA.Focus()
                                Exit Sub
                            End If
                            ' This branch belongs to the FA radio button. Writing
                            ' Monthly_Dues_Fixed_Amount as "Yes" here switches a bill stored in
                            ' PSM mode over to FA whenever the amount text also differs from the
                            ' stored one.
                            monthly_dues_bill = "Yes"
                            monthly_dues_fixed_amount = "Yes"
                            Dim temp_dues_string As String = TextBox_Monthly_Dues_FA.Text
                            temp_dues_string = temp_dues_string.TrimEnd(".")
                            monthly_dues_amount = temp_dues_string
                            If monthly_dues_amount > 0 Then
                                If monthly_dues_amount < 99999 Then
                                    ' Monthly_Dues_Bill is written as "Yes" together with the new
                                    ' amount, so any stored flag other than "No" that reached this
                                    ' path becomes "Yes".
                                    ExecuteNonQuery("update " & TableName2 & " set Monthly_Dues='" & monthly_dues_amount & "',Monthly_Dues_Bill='" & monthly_dues_bill & "',Monthly_Dues_Fixed_Amount='" & monthly_dues_fixed_amount & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                                    Log("Monthly dues fixed amount is updated.")
                                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                                    TextBox_Log.Clear()
                                Else
                                    Label_Connecting.Visible = False
                                    Cursor = Cursors.Default
                                    MsgBox("Monthly dues fixed amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                    TextBox_Monthly_Dues_FA.SelectAll()
                                    TextBox_Monthly_Dues_FA.Focus()
                                    Exit Sub
                                End If
                            Else
                                Label_Connecting.Visible = False
                                Cursor = Cursors.Default
                                MsgBox("Monthly dues fixed amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                                TextBox_Monthly_Dues_FA.SelectAll()
                                TextBox_Monthly_Dues_FA.Focus()
                                Exit Sub
                            End If
                        End If
                    End If

                ElseIf RadioButton_Monthly_Dues_PSM.Checked = True Then
                    ' These are the same activation steps as the fixed branch, with the mode flag
                    ' set to "No".
                    If return_data.Rows(0)("Monthly_Dues_Bill").ToString = "No" Then
                        ' In PSM mode only the per-square-meter box is read. Whatever the
                        ' fixed-amount box still holds is ignored and not saved.
                        If TextBox_Monthly_Dues_PSM.Text = String.Empty Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Monthly dues per square meter amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Monthly_Dues_PSM.SelectAll()
                            TextBox_Monthly_Dues_PSM.Focus()
                            Exit Sub
                        End If
                        monthly_dues_bill = "Yes"
                        ' The mode flag "No" means Monthly_Dues holds a per-square-meter rate
                        ' after this update. It is the same column that holds the fixed amount in
                        ' FA mode.
                        monthly_dues_fixed_amount = "No"
                        Dim temp_dues_string As String = TextBox_Monthly_Dues_PSM.Text
                        temp_dues_string = temp_dues_string.TrimEnd(".")
                        monthly_dues_amount = temp_dues_string
                        If monthly_dues_amount > 0 Then
                            ' The per-square-meter rate has a lower ceiling than the fixed amount:
                            ' it must stay below 9999 rather than 99999.
                            If monthly_dues_amount < 9999 Then
                                ExecuteNonQuery("update " & TableName2 & " set Monthly_Dues='" & monthly_dues_amount & "',Monthly_Dues_Bill='" & monthly_dues_bill & "',Monthly_Dues_Fixed_Amount='" & monthly_dues_fixed_amount & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)

                                ' The resident loop below matches the one in the FA branch.
                                ' Activating in either mode sets every active resident's
                                ' Previous_Month_Year_MD, and a later change of mode through the
                                ' edit branches does not set them again.
                                Dim return_data5 As New DataTable
                                LoadDB("select * from " & TableName5 & " where Active='Yes' and KB_ID='" & My.Settings.KB_ID & "'", return_data5, connection)
                                If return_data5.Rows.Count > 0 Then
                                    For row_index = 0 To return_data5.Rows.Count - 1
                                        Dim return_data4 As New DataTable
                                        LoadDB("select Previous_Month_Year_MD from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Account_Number").ToString) & "'", return_data4, connection)
                                        If return_data4.Rows.Count > 0 Then
                                            ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_MD='" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Account_Number").ToString) & "'", connection)
                                        Else
                                            ExecuteNonQuery("insert into " & TableName1 & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Previous_Month_Year_MD) values ('" & My.Settings.KB_ID & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Unit_Number").ToString) & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Account_Number").ToString) & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("First_Name").ToString) & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Last_Name").ToString) & "','" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") & "')", connection)
                                        End If
                                    Next
                                End If

                                Log("Monthly dues bill is activated.")
                                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                                TextBox_Log.Clear()
                            Else
                                Label_Connecting.Visible = False
                                Cursor = Cursors.Default
                                ' For example, a rate of 9999 or 12000 stops here, while 9998.5 is
                                ' accepted. Nothing for monthly dues is written on this exit, and
                                ' the bill stays off.
                                MsgBox("Monthly dues per square meter amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                TextBox_Monthly_Dues_PSM.SelectAll()
                                TextBox_Monthly_Dues_PSM.Focus()
                                Exit Sub
                            End If
                        Else
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Monthly dues per square meter amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Monthly_Dues_PSM.SelectAll()
                            TextBox_Monthly_Dues_PSM.Focus()
                            Exit Sub
                        End If

                    Else
                        ' In PSM mode the stored amount is compared with the PSM box, so the text
                        ' of the FA box has no effect on whether anything is written.
                        If return_data.Rows(0)("Monthly_Dues").ToString <> TextBox_Monthly_Dues_PSM.Text Then
                            If TextBox_Monthly_Dues_PSM.Text = String.Empty Then
                                Label_Connecting.Visible = False
                                Cursor = Cursors.Default
                                MsgBox("Monthly dues per square meter amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                                TextBox_Monthly_Dues_PSM.SelectAll()
                                TextBox_Monthly_Dues_PSM.Focus()
                                Exit Sub
                            End If
                            monthly_dues_bill = "Yes"
                            ' As in the FA edit branch, writing the mode flag here switches a bill
                            ' stored in FA mode over to PSM whenever the amount text differs from
                            ' the stored one.
                            monthly_dues_fixed_amount = "No"
                            Dim temp_dues_string As String = TextBox_Monthly_Dues_PSM.Text
                            temp_dues_string = temp_dues_string.TrimEnd(".")
                            monthly_dues_amount = temp_dues_string
                            If monthly_dues_amount > 0 Then
                                ' The 9999 ceiling applies here as on activation. For example, 20
                                ' is written, and 15000 gets the per-square-meter too-much
                                ' message.
                                If monthly_dues_amount < 9999 Then
                                    ExecuteNonQuery("update " & TableName2 & " set Monthly_Dues='" & monthly_dues_amount & "',Monthly_Dues_Bill='" & monthly_dues_bill & "',Monthly_Dues_Fixed_Amount='" & monthly_dues_fixed_amount & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                                    Log("Monthly dues per square meter amount is updated.")
                                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                                    TextBox_Log.Clear()
                                Else
                                    Label_Connecting.Visible = False
                                    Cursor = Cursors.Default
                                    MsgBox("Monthly dues per square meter amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                    TextBox_Monthly_Dues_PSM.SelectAll()
                                    TextBox_Monthly_Dues_PSM.Focus()
                                    Exit Sub
                                End If
                            Else
                                Label_Connecting.Visible = False
                                Cursor = Cursors.Default
                                MsgBox("Monthly dues per square meter amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                                TextBox_Monthly_Dues_PSM.SelectAll()
                                TextBox_Monthly_Dues_PSM.Focus()
                                Exit Sub
                            End If
                        End If
                    End If

                End If

            Else
                ' Deactivation sets Monthly_Dues to 0 and the bill flag to "No".
                ' Monthly_Dues_Fixed_Amount keeps its previous value.
                If return_data.Rows(0)("Monthly_Dues_Bill").ToString = "Yes" Then
                    ' Only the bill flag and amount variables are reset. monthly_dues_fixed_amount
                    ' keeps whatever it held. Residents' Previous_Month_Year_MD values stay as
                    ' they are, and a later activation sets them again.
                    monthly_dues_bill = "No"
                    monthly_dues_amount = 0
                    ExecuteNonQuery("update " & TableName2 & " set Monthly_Dues='" & monthly_dues_amount & "',Monthly_Dues_Bill='" & monthly_dues_bill & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                    Log("Monthly dues bill is deactivated.")
                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                    TextBox_Log.Clear()
                End If
            End If

            ' Water needs three amounts: rate, minimum fee and connection fee. All three are
            ' validated before any is written, and they go out in a single update. The row never
            ' holds a mix of old and new water values from this click.
            If CheckBox_Water.Checked = do_next Then
                ' Activation is chosen only when the stored Water_Bill value is exactly "No". Any
                ' other value, including an empty one, takes the edit path, which compares the
                ' three amounts.
                If return_data.Rows(0)("Water_Bill").ToString = "No" Then
                    ' All three boxes are checked for emptiness first, in the order rate, minimum,
                    ' connection. The first empty box gets the message and the focus.
                    If TextBox_Water_Rate.Text = String.Empty Then
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("Water rate amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_Water_Rate.SelectAll()
                        TextBox_Water_Rate.Focus()
                        Exit Sub
                    End If
                    ' The minimum fee is checked for presence before any amount is converted. An
                    ' empty minimum is therefore reported even when the rate already typed, say
                    ' 20000, would be out of range.
                    If TextBox_Water_Minimum.Text = String.Empty Then
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("Water minimum fee amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_Water_Minimum.SelectAll()
                        TextBox_Water_Minimum.Focus()
                        Exit Sub
                    End If
                    If TextBox_Water_Connection.Text = String.Empty Then
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("Water connection fee amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_Water_Connection.SelectAll()
                        TextBox_Water_Connection.Focus()
                        Exit Sub
                    End If

                    ' water_bill is set to "Yes" before the range checks. After a refusal below it
                    ' holds "Yes" while Water_Bill in the table is still "No".
                    water_bill = "Yes"
                    Dim temp_rate_string As String = TextBox_Water_Rate.Text
                    temp_rate_string = temp_rate_string.TrimEnd(".")
                    ' The minimum and connection fee are trimmed and converted only after the rate
                    ' passes its limits. A bad rate is therefore reported before the other two
                    ' values are even read as numbers.
                    water_rate = temp_rate_string

                    ' The rate and the minimum must be above 0 and below 9999. The connection fee
                    ' must be above 0 and below 99999. The first value out of range stops the
                    ' save.
                    If water_rate > 0 Then
                        ' For example, a rate of 12.5, a minimum of 150 and a connection fee of
                        ' 2500 pass all six tests and reach the update. A minimum of 9999 stops at
                        ' the minimum's too-much message and leaves water unchanged in the table.
                        If water_rate < 9999 Then
                            Dim temp_minimum_string As String = TextBox_Water_Minimum.Text
                            temp_minimum_string = temp_minimum_string.TrimEnd(".")
                            water_minimum = temp_minimum_string

                            If water_minimum > 0 Then
                                If water_minimum < 9999 Then
                                    Dim temp_connection_string As String = TextBox_Water_Connection.Text
                                    temp_connection_string = temp_connection_string.TrimEnd(".")
                                    water_connection = temp_connection_string

                                    If water_connection > 0 Then
                                        If water_connection < 99999 Then
                                            ExecuteNonQuery("update " & TableName2 & " Set Water_Bill='" & water_bill & "',Water_Rate='" & water_rate & "',Water_Minimum='" & water_minimum & "',Water_Connection_Fee='" & water_connection & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                                            ' On activation, every active resident's
                                            ' Previous_Month_Year_Water is set the same way as for
                                            ' monthly dues.
                                            Dim return_data5 As New DataTable
                                            ' The active-resident list is read again here, because
                                            ' the tables loaded by the incentive and monthly dues
                                            ' sections are local to their own branches. The update
                                            ' above has already run, so a failure in this select
                                            ' leaves water on without start months.
                                            LoadDB("select * from " & TableName5 & " where Active='Yes' and KB_ID='" & My.Settings.KB_ID & "'", return_data5, connection)
                                            If return_data5.Rows.Count > 0 Then
                                                For row_index = 0 To return_data5.Rows.Count - 1
                                                    Dim return_data4 As New DataTable
                                                    ' Previous_Month_Year_Water is the selected column,
                                                    ' but only the row count is used. A row inserted
                                                    ' earlier in this same click by another bill's loop
                                                    ' is found here and updated rather than duplicated.
                                                    LoadDB("select Previous_Month_Year_Water from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Account_Number").ToString) & "'", return_data4, connection)
                                                    If return_data4.Rows.Count > 0 Then
                                                        ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_Water='" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "'and Account_Number='" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Account_Number").ToString) & "'", connection)
                                                    Else
                                                        ' A resident with no TableName1 row gets one whose
                                                        ' only start month is the water one. If another bill
                                                        ' is activated in a later click, that bill's loop
                                                        ' finds this row and updates it.
                                                        ExecuteNonQuery("insert into " & TableName1 & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Previous_Month_Year_Water) values ('" & My.Settings.KB_ID & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Unit_Number").ToString) & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Account_Number").ToString) & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("First_Name").ToString) & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Last_Name").ToString) & "','" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") & "')", connection)
                                                    End If
                                                Next
                                            End If

                                            Log("Water bill is activated.")
                                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                                            TextBox_Log.Clear()
                                        Else
                                            Label_Connecting.Visible = False
                                            Cursor = Cursors.Default
                                            ' Reached for a connection fee of 99999 or more. The
                                            ' rate and minimum passed, but the update has not run,
                                            ' so none of the three water values is saved.
                                            MsgBox("Water connection amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                            TextBox_Water_Connection.SelectAll()
                                            TextBox_Water_Connection.Focus()
                                            Exit Sub
                                        End If
                                    Else
                                        Label_Connecting.Visible = False
                                        Cursor = Cursors.Default
                                        ' The messages follow the nesting order: rate, minimum,
                                        ' connection fee. Each exit reports only the first value
                                        ' that fails, so a click with a bad minimum and a bad
                                        ' connection fee shows only the minimum message.
                                        MsgBox("Water connection amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                                        TextBox_Water_Connection.SelectAll()
                                        TextBox_Water_Connection.Focus()
                                        Exit Sub
                                    End If
                                Else
                                    Label_Connecting.Visible = False
                                    Cursor = Cursors.Default
                                    MsgBox("Water minimum amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                    TextBox_Water_Minimum.SelectAll()
                                    TextBox_Water_Minimum.Focus()
                                    Exit Sub
                                End If

                            Else
                                Label_Connecting.Visible = False
                                Cursor = Cursors.Default
                                MsgBox("Water minimum amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                                TextBox_Water_Minimum.SelectAll()
                                TextBox_Water_Minimum.Focus()
                                Exit Sub
                            End If
                        Else
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            ' A rate of 9999 or above stops here before the minimum is converted,
                            ' so a non-numeric minimum is not noticed on this click.
                            MsgBox("Water rate amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Water_Rate.SelectAll()
                            TextBox_Water_Rate.Focus()
                            Exit Sub
                        End If
                    Else
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        ' The rate's lower limit is the first range check in the water section.
                        ' Values such as "0" and "-3" end here.
                        MsgBox("Water rate amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_Water_Rate.SelectAll()
                        TextBox_Water_Rate.Focus()
                        Exit Sub
                    End If
                Else

                    ' If any one of the three values differs from the snapshot, all three are
                    ' re-validated and rewritten. The comparison is textual, as for the other
                    ' amounts.
                    If return_data.Rows(0)("Water_Rate").ToString <> TextBox_Water_Rate.Text Or return_data.Rows(0)("Water_Minimum").ToString <> TextBox_Water_Minimum.Text Or return_data.Rows(0)("Water_Connection_Fee").ToString <> TextBox_Water_Connection.Text Then
                        If TextBox_Water_Rate.Text = String.Empty Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Water rate amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Water_Rate.SelectAll()
                            TextBox_Water_Rate.Focus()
                            Exit Sub
                        End If
                        If TextBox_Water_Minimum.Text = String.Empty Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Water minimum fee amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Water_Minimum.SelectAll()
                            TextBox_Water_Minimum.Focus()
                            Exit Sub
                        End If
                        If TextBox_Water_Connection.Text = String.Empty Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Water connection fee amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Water_Connection.SelectAll()
                            TextBox_Water_Connection.Focus()
                            Exit Sub
                        End If

                        water_bill = "Yes"
                        Dim temp_rate_string As String = TextBox_Water_Rate.Text
                        temp_rate_string = temp_rate_string.TrimEnd(".")
                        water_rate = temp_rate_string

                        ' Even when only the connection fee was changed, the untouched rate and
                        ' minimum are checked again from here on. A stored value that now fails a
                        ' limit blocks the whole water update.
                        If water_rate > 0 Then
                            If water_rate < 9999 Then
                                Dim temp_minimum_string As String = TextBox_Water_Minimum.Text
                                temp_minimum_string = temp_minimum_string.TrimEnd(".")
                                water_minimum = temp_minimum_string

                                If water_minimum > 0 Then
                                    If water_minimum < 9999 Then
                                        Dim temp_connection_string As String = TextBox_Water_Connection.Text
                                        temp_connection_string = temp_connection_string.TrimEnd(".")
                                        water_connection = temp_connection_string

                                        If water_connection > 0 Then
                                            If water_connection < 99999 Then
                                                ExecuteNonQuery("update " & TableName2 & " Set Water_Bill='" & water_bill & "',Water_Rate='" & water_rate & "',Water_Minimum='" & water_minimum & "',Water_Connection_Fee='" & water_connection & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                                                Log("Water bill is updated.")
                                                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                                                TextBox_Log.Clear()
                                            Else
                                                Label_Connecting.Visible = False
                                                Cursor = Cursors.Default
                                                MsgBox("Water connection amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                                TextBox_Water_Connection.SelectAll()
                                                TextBox_Water_Connection.Focus()
                                                Exit Sub
                                            End If
                                        Else
                                            Label_Connecting.Visible = False
                                            Cursor = Cursors.Default
                                            MsgBox("Water connection amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                                            TextBox_Water_Connection.SelectAll()
                                            TextBox_Water_Connection.Focus()
                                            Exit Sub
                                        End If
                                    Else
                                        Label_Connecting.Visible = False
                                        Cursor = Cursors.Default
                                        MsgBox("Water minimum amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                        TextBox_Water_Minimum.SelectAll()
                                        TextBox_Water_Minimum.Focus()
                                        Exit Sub
                                    End If

                                Else
                                    Label_Connecting.Visible = False
                                    Cursor = Cursors.Default
                                    MsgBox("Water minimum amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                                    TextBox_Water_Minimum.SelectAll()
                                    TextBox_Water_Minimum.Focus()
                                    Exit Sub
                                End If
                            Else
                                Label_Connecting.Visible = False
                                Cursor = Cursors.Default
                                MsgBox("Water rate amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                TextBox_Water_Rate.SelectAll()
                                TextBox_Water_Rate.Focus()
                                Exit Sub
                            End If
                        Else
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Water rate amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Water_Rate.SelectAll()
                            TextBox_Water_Rate.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Else
                ' Deactivation sets all three water amounts to 0 along with the flag. It runs only
                ' when the stored flag is "Yes".
                If return_data.Rows(0)("Water_Bill").ToString = "Yes" Then
                    ' The in-memory water values are zeroed to match what the update writes.
                    ' Residents' Previous_Month_Year_Water values are left alone until a later
                    ' activation sets them again.
                    water_bill = "No"
                    water_rate = 0
                    water_minimum = 0
                    water_connection = 0
                    ExecuteNonQuery("update " & TableName2 & " set Water_Bill='" & water_bill & "',Water_Rate='" & water_rate & "',Water_Minimum='" & water_minimum & "',Water_Connection_Fee='" & water_connection & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                    Log("Water bill is deactivated.")
                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                    TextBox_Log.Clear()
                End If
            End If

            ' Electricity follows the same rules as water. It has three required amounts with the
            ' same ranges and one combined update. Start months (Previous_Month_Year_Electricity)
            ' are set only on activation.
            If CheckBox_Electricity.Checked = do_next Then
                ' When water and electricity are both activated in one click, the active residents
                ' are looped over twice, once per bill. Each resident's TableName1 row is then
                ' written once for each start-month column.
                If return_data.Rows(0)("Electricity_Bill").ToString = "No" Then
                    If TextBox_Electricity_Rate.Text = String.Empty Then
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("Electricity rate amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_Electricity_Rate.SelectAll()
                        TextBox_Electricity_Rate.Focus()
                        Exit Sub
                    End If
                    ' The presence checks run in the same order as for water: rate, then minimum,
                    ' then connection fee. Only the first empty box is reported and focused.
                    If TextBox_Electricity_Minimum.Text = String.Empty Then
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("Electricity minimum fee amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_Electricity_Minimum.SelectAll()
                        TextBox_Electricity_Minimum.Focus()
                        Exit Sub
                    End If
                    If TextBox_Electricity_Connection.Text = String.Empty Then
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("Electricity connection fee amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_Electricity_Connection.SelectAll()
                        TextBox_Electricity_Connection.Focus()
                        Exit Sub
                    End If

                    electricity_bill = "Yes"
                    Dim temp_rate_string As String = TextBox_Electricity_Rate.Text
                    temp_rate_string = temp_rate_string.TrimEnd(".")
                    ' A rate such as "8." is trimmed to 8 before the tests. "8.50" keeps its
                    ' decimals, because only trailing dots are removed.
                    electricity_rate = temp_rate_string

                    If electricity_rate > 0 Then
                        If electricity_rate < 9999 Then
                            Dim temp_minimum_string As String = TextBox_Electricity_Minimum.Text
                            temp_minimum_string = temp_minimum_string.TrimEnd(".")
                            electricity_minimum = temp_minimum_string

                            If electricity_minimum > 0 Then
                                If electricity_minimum < 9999 Then
                                    Dim temp_connection_string As String = TextBox_Electricity_Connection.Text
                                    temp_connection_string = temp_connection_string.TrimEnd(".")
                                    electricity_connection = temp_connection_string

                                    If electricity_connection > 0 Then
                                        If electricity_connection < 99999 Then
                                            ' The flag and all three amounts are written in this
                                            ' one statement before the resident loop. An exception
                                            ' inside the loop still leaves electricity switched on
                                            ' in TableName2.
                                            ExecuteNonQuery("update " & TableName2 & " Set Electricity_Bill='" & electricity_bill & "',Electricity_Rate='" & electricity_rate & "',Electricity_Minimum='" & electricity_minimum & "',Electricity_Connection_Fee='" & electricity_connection & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                                            Dim return_data5 As New DataTable
                                            LoadDB("select * from " & TableName5 & " where Active='Yes' and KB_ID='" & My.Settings.KB_ID & "'", return_data5, connection)
                                            If return_data5.Rows.Count > 0 Then
                                                For row_index = 0 To return_data5.Rows.Count - 1
                                                    Dim return_data4 As New DataTable
                                                    ' The lookup is by KB_ID and account number. A
                                                    ' TableName1 row inserted earlier in this click by
                                                    ' the monthly dues or water loop is found here and
                                                    ' updated.
                                                    LoadDB("select Previous_Month_Year_Electricity from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Account_Number").ToString) & "'", return_data4, connection)
                                                    If return_data4.Rows.Count > 0 Then
                                                        ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_Electricity='" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Account_Number").ToString) & "'", connection)
                                                    Else
                                                        ExecuteNonQuery("insert into " & TableName1 & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Previous_Month_Year_Electricity) values ('" & My.Settings.KB_ID & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Unit_Number").ToString) & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Account_Number").ToString) & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("First_Name").ToString) & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Last_Name").ToString) & "','" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") & "')", connection)
                                                    End If
                                                Next
                                            End If

                                            Log("Electricity bill is activated.")
                                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                                            TextBox_Log.Clear()
                                        Else
                                            Label_Connecting.Visible = False
                                            Cursor = Cursors.Default
                                            ' Refusing the electricity connection fee leaves any
                                            ' monthly dues and water changes from this same click
                                            ' already written.
                                            MsgBox("Electricity connection amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                            TextBox_Electricity_Connection.SelectAll()
                                            TextBox_Electricity_Connection.Focus()
                                            Exit Sub
                                        End If
                                    Else
                                        Label_Connecting.Visible = False
                                        Cursor = Cursors.Default
                                        MsgBox("Electricity connection amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                                        TextBox_Electricity_Connection.SelectAll()
                                        TextBox_Electricity_Connection.Focus()
                                        Exit Sub
                                    End If
                                Else
                                    Label_Connecting.Visible = False
                                    Cursor = Cursors.Default
                                    MsgBox("Electricity minimum amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                    TextBox_Electricity_Minimum.SelectAll()
                                    TextBox_Electricity_Minimum.Focus()
                                    Exit Sub
                                End If

                            Else
                                Label_Connecting.Visible = False
                                Cursor = Cursors.Default
                                MsgBox("Electricity minimum amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                                TextBox_Electricity_Minimum.SelectAll()
                                TextBox_Electricity_Minimum.Focus()
                                Exit Sub
                            End If
                        Else
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Electricity rate amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Electricity_Rate.SelectAll()
                            TextBox_Electricity_Rate.Focus()
                            Exit Sub
                        End If
                    Else
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("Electricity rate amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_Electricity_Rate.SelectAll()
                        TextBox_Electricity_Rate.Focus()
                        Exit Sub
                    End If

                Else

                    ' The three comparisons are joined with Or, which evaluates all three. Any
                    ' single difference opens the block. An unchanged set skips every check below,
                    ' including the empty checks.
                    If return_data.Rows(0)("Electricity_Rate").ToString <> TextBox_Electricity_Rate.Text Or return_data.Rows(0)("Electricity_Minimum").ToString <> TextBox_Electricity_Minimum.Text Or return_data.Rows(0)("Electricity_Connection_Fee").ToString <> TextBox_Electricity_Connection.Text Then
                        If TextBox_Electricity_Rate.Text = String.Empty Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Electricity rate amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Electricity_Rate.SelectAll()
                            TextBox_Electricity_Rate.Focus()
                            Exit Sub
                        End If
                        If TextBox_Electricity_Minimum.Text = String.Empty Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Electricity minimum fee amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Electricity_Minimum.SelectAll()
                            TextBox_Electricity_Minimum.Focus()
                            Exit Sub
                        End If
                        If TextBox_Electricity_Connection.Text = String.Empty Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Electricity connection fee amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Electricity_Connection.SelectAll()
                            TextBox_Electricity_Connection.Focus()
                            Exit Sub
                        End If

                        electricity_bill = "Yes"
                        Dim temp_rate_string As String = TextBox_Electricity_Rate.Text
                        temp_rate_string = temp_rate_string.TrimEnd(".")
                        electricity_rate = temp_rate_string

                        If electricity_rate > 0 Then
                            If electricity_rate < 9999 Then
                                Dim temp_minimum_string As String = TextBox_Electricity_Minimum.Text
                                temp_minimum_string = temp_minimum_string.TrimEnd(".")
                                electricity_minimum = temp_minimum_string

                                If electricity_minimum > 0 Then
                                    If electricity_minimum < 9999 Then
                                        Dim temp_connection_string As String = TextBox_Electricity_Connection.Text
                                        temp_connection_string = temp_connection_string.TrimEnd(".")
                                        electricity_connection = temp_connection_string

                                        If electricity_connection > 0 Then
                                            If electricity_connection < 99999 Then
                                                ExecuteNonQuery("update " & TableName2 & " Set Electricity_Bill='" & electricity_bill & "',Electricity_Rate='" & electricity_rate & "',Electricity_Minimum='" & electricity_minimum & "',Electricity_Connection_Fee='" & electricity_connection & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                                                Log("Electricity bill is updated.")
                                                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                                                TextBox_Log.Clear()
                                            Else
                                                Label_Connecting.Visible = False
                                                Cursor = Cursors.Default
                                                MsgBox("Electricity connection amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                                TextBox_Electricity_Connection.SelectAll()
                                                TextBox_Electricity_Connection.Focus()
                                                Exit Sub
                                            End If
                                        Else
                                            Label_Connecting.Visible = False
                                            Cursor = Cursors.Default
                                            MsgBox("Electricity connection amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                                            TextBox_Electricity_Connection.SelectAll()
                                            TextBox_Electricity_Connection.Focus()
                                            Exit Sub
                                        End If
                                    Else
                                        Label_Connecting.Visible = False
                                        Cursor = Cursors.Default
                                        MsgBox("Electricity minimum amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                        TextBox_Electricity_Minimum.SelectAll()
                                        TextBox_Electricity_Minimum.Focus()
                                        Exit Sub
                                    End If

                                Else
                                    Label_Connecting.Visible = False
                                    Cursor = Cursors.Default
                                    MsgBox("Electricity minimum amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                                    TextBox_Electricity_Minimum.SelectAll()
                                    TextBox_Electricity_Minimum.Focus()
                                    Exit Sub
                                End If
                            Else
                                Label_Connecting.Visible = False
                                Cursor = Cursors.Default
                                MsgBox("Electricity rate amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                TextBox_Electricity_Rate.SelectAll()
                                TextBox_Electricity_Rate.Focus()
                                Exit Sub
                            End If
                        Else
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Electricity rate amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Electricity_Rate.SelectAll()
                            TextBox_Electricity_Rate.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Else
                If return_data.Rows(0)("Electricity_Bill").ToString = "Yes" Then
                    ' The deactivation path does not require the amount boxes to be filled or
                    ' valid. Whatever they hold is ignored, and zeros are written.
                    electricity_bill = "No"
                    electricity_rate = 0
                    electricity_minimum = 0
                    electricity_connection = 0
                    ' MySQL column names are not case-sensitive, so these lower-case spellings
                    ' reach the same columns as the activation update.
                    ExecuteNonQuery("update " & TableName2 & " set Electricity_Bill='" & electricity_bill & "',electricity_Rate='" & electricity_rate & "',electricity_Minimum='" & electricity_minimum & "',electricity_Connection_Fee='" & electricity_connection & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                    Log("Electricity bill is deactivated.")
                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                    TextBox_Log.Clear()
                End If
            End If

            ' Parking has a single per-vehicle fee, which must be above 0 and below 9999. Start
            ' months (Previous_Month_Year_PF) are set only when the bill is turned on.
            If CheckBox_Parking.Checked = do_next Then
                ' Parking has a single amount, so its checks are two levels deep: above 0, then
                ' below 9999, with the empty check before both.
                If return_data.Rows(0)("Parking_Bill").ToString = "No" Then
                    If TextBox_Parking_Fee.Text = String.Empty Then
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("Parking fee amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_Parking_Fee.SelectAll()
                        TextBox_Parking_Fee.Focus()
                        Exit Sub
                    End If
                    parking_bill = "Yes"
                    Dim temp_string As String = TextBox_Parking_Fee.Text
                    temp_string = temp_string.TrimEnd(".")
                    ' For example, "300." is trimmed to 300 and passes, "9999" gets the too-much
                    ' message, and "0" gets the greater-than-zero message.
                    parking_monthly_fee = temp_string
                    If parking_monthly_fee > 0 Then
                        If parking_monthly_fee < 9999 Then
                            ' Fee and flag go out together before the resident loop, as with the
                            ' other metered bills.
                            ExecuteNonQuery("update " & TableName2 & " set Parking_Fee_Per_Vehicle='" & parking_monthly_fee & "',Parking_Bill='" & parking_bill & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                            Dim return_data5 As New DataTable
                            LoadDB("select * from " & TableName5 & " where Active='Yes' and KB_ID='" & My.Settings.KB_ID & "'", return_data5, connection)
                            If return_data5.Rows.Count > 0 Then
                                For row_index = 0 To return_data5.Rows.Count - 1
                                    Dim return_data4 As New DataTable
                                    ' Previous_Month_Year_PF is the selected column, but only the
                                    ' number of returned rows decides between the update and the
                                    ' insert that follow.
                                    LoadDB("select Previous_Month_Year_PF from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "'and Account_Number='" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Account_Number").ToString) & "'", return_data4, connection)
                                    If return_data4.Rows.Count > 0 Then
                                        ExecuteNonQuery("update " & TableName1 & " set Previous_Month_Year_PF='" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Account_Number").ToString) & "'", connection)
                                    Else
                                        ' This insert has the same shape as the other bills'
                                        ' inserts, except that its start-month column is
                                        ' Previous_Month_Year_PF.
                                        ExecuteNonQuery("insert into " & TableName1 & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Previous_Month_Year_PF) values ('" & My.Settings.KB_ID & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Unit_Number").ToString) & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Account_Number").ToString) & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("First_Name").ToString) & "','" & MySqlHelper.EscapeString(return_data5.Rows(row_index)("Last_Name").ToString) & "','" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") & "')", connection)
                                    End If
                                Next
                            End If

                            Log("Parking bill is activated.")
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                            TextBox_Log.Clear()
                        Else
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Parking fee amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Parking_Fee.SelectAll()
                            TextBox_Parking_Fee.Focus()
                            Exit Sub
                        End If
                    Else
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("Parking fee amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_Parking_Fee.SelectAll()
                        TextBox_Parking_Fee.Focus()
                        Exit Sub
                    End If

                Else
                    ' When parking is already on, only a textual change in the fee leads to
                    ' validation and a write.
                    If return_data.Rows(0)("Parking_Fee_Per_Vehicle").ToString <> TextBox_Parking_Fee.Text Then
                        If TextBox_Parking_Fee.Text = String.Empty Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Parking fee amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Parking_Fee.SelectAll()
                            TextBox_Parking_Fee.Focus()
                            Exit Sub
                        End If
                        ' An edit never turns the parking bill off. Only the unchecked box in the
                        ' Else branch below does that.
                        parking_bill = "Yes"
                        Dim temp_string As String = TextBox_Parking_Fee.Text
                        temp_string = temp_string.TrimEnd(".")
                        parking_monthly_fee = temp_string
                        If parking_monthly_fee > 0 Then
                            If parking_monthly_fee < 9999 Then
                                ExecuteNonQuery("update " & TableName2 & " set Parking_Fee_Per_Vehicle='" & parking_monthly_fee & "',Parking_Bill='" & parking_bill & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                                ' The edit log text differs from the activation text, so
                                ' TableName4 shows whether the fee was first turned on or changed
                                ' afterwards.
                                Log("Monthly parking fee amount per vehicle is updated.")
                                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                                TextBox_Log.Clear()
                            Else
                                Label_Connecting.Visible = False
                                Cursor = Cursors.Default
                                MsgBox("Parking fee amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                TextBox_Parking_Fee.SelectAll()
                                TextBox_Parking_Fee.Focus()
                                Exit Sub
                            End If
                        Else
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Parking fee amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Parking_Fee.SelectAll()
                            TextBox_Parking_Fee.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Else
                ' Deactivation zeroes the fee together with the flag. It runs only when the stored
                ' flag is "Yes".
                If return_data.Rows(0)("Parking_Bill").ToString = "Yes" Then
                    parking_bill = "No"
                    ' Deactivation ignores the fee box, and zero is written whatever it contains.
                    ' Residents' Previous_Month_Year_PF values stay as they are.
                    parking_monthly_fee = 0
                    ExecuteNonQuery("update " & TableName2 & " set Parking_Fee_Per_Vehicle='" & parking_monthly_fee & "',Parking_Bill='" & parking_bill & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                    Log("Parking bill is deactivated.")
                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                    TextBox_Log.Clear()
                End If
            End If

            ' Unlike the sections above, membership does not compare against the stored settings
            ' while its box is checked.
            ' While the box is checked and the amount is valid, it writes and logs "activated" on
            ' every save. It sets no resident start months.
            If CheckBox_Membership.Checked = do_next Then
                ' The mode comes only from the radio buttons. Membership_Fixed_Amount in the
                ' snapshot is never read, so choosing FA here writes "Yes" to it even when the
                ' bill was stored in PSM mode.
                If RadioButton_Membership_FA.Checked = True Then
                    If TextBox_Membership_FA.Text = String.Empty Then
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("Membership fee fixed amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_Membership_FA.SelectAll()
                        TextBox_Membership_FA.Focus()
                        Exit Sub
                    End If
                    ' The bill flag is written as "Yes" on every save with the box checked,
                    ' whether the stored flag was "Yes" or "No".
                    membership_fee_bill = "Yes"
                    membership_fee_fixed_amount = "Yes"
                    Dim temp_string As String = TextBox_Membership_FA.Text
                    temp_string = temp_string.TrimEnd(".")
                    membership_amount = temp_string
                    If membership_amount > 0 Then
                        ' The fixed membership amount must be above 0 and below 99999. The
                        ' per-square-meter amount below must stay under 9999.
                        If membership_amount < 99999 Then
                            ' For example, saving twice in a row with 2000 in the fixed box runs
                            ' this update both times and adds two identical "activated" rows to
                            ' TableName4.
                            ExecuteNonQuery("update " & TableName2 & " set Membership_Fee='" & membership_amount & "',Membership_Bill='" & membership_fee_bill & "',Membership_Fixed_Amount='" & membership_fee_fixed_amount & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                            Log("Membership fee bill is activated.")
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                            TextBox_Log.Clear()
                        Else
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Membership fee fixed amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Membership_FA.SelectAll()
                            TextBox_Membership_FA.Focus()
                            Exit Sub
                        End If
                    Else
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("Membership fee fixed amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_Membership_FA.SelectAll()
                        TextBox_Membership_FA.Focus()
                        Exit Sub
                    End If

                ElseIf RadioButton_Membership_PSM.Checked = True Then
                    ' In PSM mode the fixed-amount box is ignored, even if it still holds a value
                    ' from an earlier choice.
                    If TextBox_Membership_PSM.Text = String.Empty Then
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("Membership fee per square meter amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_Membership_PSM.SelectAll()
                        TextBox_Membership_PSM.Focus()
                        Exit Sub
                    End If
                    membership_fee_bill = "Yes"
                    membership_fee_fixed_amount = "No"
                    Dim temp_string As String = TextBox_Membership_PSM.Text
                    temp_string = temp_string.TrimEnd(".")
                    membership_amount = temp_string
                    If membership_amount > 0 Then
                        ' For example, 45 is accepted here, while 10000, which would pass as a
                        ' fixed amount, gets the per-square-meter too-much message.
                        If membership_amount < 9999 Then
                            ' Membership_Fixed_Amount is written as "No" here, so after this
                            ' update the Membership_Fee column holds a per-square-meter amount.
                            ExecuteNonQuery("update " & TableName2 & " set Membership_Fee='" & membership_amount & "',Membership_Bill='" & membership_fee_bill & "',Membership_Fixed_Amount='" & membership_fee_fixed_amount & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                            Log("Membership fee bill is activated.")
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                            TextBox_Log.Clear()
                        Else
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Membership fee per square meter amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Membership_PSM.SelectAll()
                            TextBox_Membership_PSM.Focus()
                            Exit Sub
                        End If
                    Else
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("Membership fee per square meter amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_Membership_PSM.SelectAll()
                        TextBox_Membership_PSM.Focus()
                        Exit Sub
                    End If

                Else
                    ' This branch is reached only when neither radio button is checked, so this
                    ' test always holds here.
                    If RadioButton_Membership_FA.Checked = False And RadioButton_Membership_PSM.Checked = False Then
                        ' No box receives focus on this exit, because the missing input is the
                        ' mode choice, not an amount.
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("Select if membership fee per unit amount is fixed or per square meter.", MsgBoxStyle.Information, "AlbeLia®")
                        ' Stopping here leaves the name, account, password, incentive, monthly
                        ' dues, water, electricity and parking changes from this click already
                        ' written.
                        Exit Sub
                    End If
                End If
            Else
                ' This runs only when the stored flag is "Yes". It writes a zero fee and adds a
                ' "deactivated" log row. Membership_Fixed_Amount is left as it was.
                If return_data.Rows(0)("Membership_Bill").ToString = "Yes" Then
                    membership_fee_bill = "No"
                    ' Only the fee and flag variables are reset. membership_fee_fixed_amount keeps
                    ' whatever it held.
                    membership_amount = 0
                    ExecuteNonQuery("update " & TableName2 & " set Membership_Fee='" & membership_amount & "',Membership_Bill='" & membership_fee_bill & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                    Log("Membership Fee bill is deactivated.")
                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                    TextBox_Log.Clear()
                End If
            End If

            ' The new tenant fee works like membership. While its box is checked, it makes no
            ' comparison with the stored settings, is written and logged on every save, and sets no
            ' resident start months.
            If CheckBox_New_Tenant.Checked = do_next Then
                ' New tenant is handled after membership, so a refusal in the membership section
                ' stops the save before any new tenant value is checked.
                If RadioButton_New_Tenant_FA.Checked = True Then
                    If TextBox_New_Tenant_FA.Text = String.Empty Then
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("New tenant fee fixed amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_New_Tenant_FA.SelectAll()
                        TextBox_New_Tenant_FA.Focus()
                        Exit Sub
                    End If
                    ' Both flags and the amount are set here and written together by the update
                    ' below. The variables keep these values even if the range checks refuse.
                    new_tenant_fee_bill = "Yes"
                    new_tenant_fee_fixed_amount = "Yes"
                    Dim temp_string As String = TextBox_New_Tenant_FA.Text
                    temp_string = temp_string.TrimEnd(".")
                    new_tenant_amount = temp_string
                    ' For example, "3000." trims to 3000, passes both limits and is written with
                    ' New_Tenant_Fixed_Amount set to "Yes".
                    If new_tenant_amount > 0 Then
                        ' As with membership, the fixed amount must stay below 99999 and the
                        ' per-square-meter amount below 9999.
                        If new_tenant_amount < 99999 Then
                            ' As with membership, this update and its log row run on every save
                            ' with the box checked and a valid amount, even when nothing has
                            ' changed.
                            ExecuteNonQuery("update " & TableName2 & " set New_Tenant_Fee='" & new_tenant_amount & "',New_Tenant_Bill='" & new_tenant_fee_bill & "',New_Tenant_Fixed_Amount='" & new_tenant_fee_fixed_amount & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                            Log("New tenant fee bill is activated.")
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                            TextBox_Log.Clear()
                        Else
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("New tenant fee fixed amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_New_Tenant_FA.SelectAll()
                            TextBox_New_Tenant_FA.Focus()
                            Exit Sub
                        End If
                    Else
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("New tenant fee fixed amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_New_Tenant_FA.SelectAll()
                        TextBox_New_Tenant_FA.Focus()
                        Exit Sub
                    End If
                ElseIf RadioButton_New_Tenant_PSM.Checked = True Then
                    ' The per-square-meter box is required only when its radio button is checked,
                    ' and the fixed-amount box is then ignored.
                    If TextBox_New_Tenant_PSM.Text = String.Empty Then
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("New tenant fee per square meter amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_New_Tenant_PSM.SelectAll()
                        TextBox_New_Tenant_PSM.Focus()
                        Exit Sub
                    End If
                    new_tenant_fee_bill = "Yes"
                    new_tenant_fee_fixed_amount = "No"
                    Dim temp_string As String = TextBox_New_Tenant_PSM.Text
                    temp_string = temp_string.TrimEnd(".")
                    new_tenant_amount = temp_string
                    If new_tenant_amount > 0 Then
                        ' For example, 12000 is refused here, although it would be accepted as a
                        ' fixed amount.
                        If new_tenant_amount < 9999 Then
                            ExecuteNonQuery("update " & TableName2 & " set New_Tenant_Fee='" & new_tenant_amount & "',New_Tenant_Bill='" & new_tenant_fee_bill & "',New_Tenant_Fixed_Amount='" & new_tenant_fee_fixed_amount & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                            Log("New tenant fee bill is activated.")
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                            TextBox_Log.Clear()
                        Else
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("New tenant fee per square meter amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_New_Tenant_PSM.SelectAll()
                            TextBox_New_Tenant_PSM.Focus()
                            Exit Sub
                        End If
                    Else
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("New tenant fee per square meter amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_New_Tenant_PSM.SelectAll()
                        TextBox_New_Tenant_PSM.Focus()
                        Exit Sub
                    End If
                Else
                    ' As with membership, this branch is reached only when neither radio button is
                    ' checked.
                    If RadioButton_New_Tenant_FA.Checked = False And RadioButton_New_Tenant_PSM.Checked = False Then
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        ' This is the last validation exit in the handler. After it, only the
                        ' other-bill toggle and the start of BackgroundWorker2 remain.
                        MsgBox("Select if new tenant fee per unit amount is fixed or per square meter.", MsgBoxStyle.Information, "AlbeLia®")
                        Exit Sub
                    End If
                End If
            Else
                ' As with membership, the box unchecked writes a zero fee and logs the
                ' deactivation only when the stored flag is "Yes".
                If return_data.Rows(0)("New_Tenant_Bill").ToString = "Yes" Then
                    new_tenant_fee_bill = "No"
                    ' As with membership, only the amount and bill flag are reset.
                    ' New_Tenant_Fixed_Amount in the table and new_tenant_fee_fixed_amount in
                    ' memory keep their values.
                    new_tenant_amount = 0
                    ExecuteNonQuery("update " & TableName2 & " set New_Tenant_Fee='" & new_tenant_amount & "',New_Tenant_Bill='" & new_tenant_fee_bill & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                    Log("New Tenant Fee bill is deactivated.")
                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                    TextBox_Log.Clear()
                End If
            End If

            ' The other bill carries no amount, so only the Other_Bill flag is toggled. This
            ' happens only when the flag differs from the snapshot, so unchanged saves log
            ' nothing.
            If CheckBox_Other.Checked = do_next Then
                ' The flag is compared with the exact strings "No" and "Yes". A stored value that
                ' is neither is left unchanged whether the box is checked or not.
                If return_data.Rows(0)("Other_Bill").ToString = "No" Then
                    other_bill = "Yes"
                    ' Activating the other bill sets no resident start months, unlike the metered
                    ' bills above.
                    ExecuteNonQuery("update " & TableName2 & " set Other_Bill='" & other_bill & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                    Log("Other bill is activated.")
                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                    TextBox_Log.Clear()
                End If
            Else
                If return_data.Rows(0)("Other_Bill").ToString = "Yes" Then
                    other_bill = "No"
                    ' Turning the other bill off changes only its flag. No amounts or resident
                    ' rows are involved.
                    ExecuteNonQuery("update " & TableName2 & " set Other_Bill='" & other_bill & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                    Log("Other bill is deactivated.")
                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
                    TextBox_Log.Clear()
                End If
            End If

            ' CheckForIllegalCrossThreadCalls is Shared on Control, so turning it off affects
            ' every control, not just this form. It stops WinForms from reporting control access
            ' from a non-UI thread, such as BackgroundWorker2's thread.
            CheckForIllegalCrossThreadCalls = False
            ' This line is reached only when no section exited early. RunWorkerAsync throws
            ' InvalidOperationException if BackgroundWorker2 is still busy from an earlier click,
            ' and that exception lands in the Catch below. The Finally block closes connection as
            ' soon as this call returns, while the worker may still be running.
            BackgroundWorker2.RunWorkerAsync()

        Catch ex As Exception
            ' Nothing in this method begins or rolls back a transaction, so every section written
            ' before the exception stays in the table. Only the message tells the user that the
            ' save stopped partway.
            Cursor = Cursors.Default
            Label_Connecting.Visible = False
            Cursor = Cursors.Default
            ' Every exception ends here with the same connection hint. That includes a missing
            ' settings row and a non-numeric amount that fails its numeric comparison.
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            ' The Finally block closes the connection again. Calling Close on an ADO.NET
            ' connection that is already closed does not throw.
            connection.Close()
            Exit Sub
        Finally
            ' return_data is released here whether the Try ends normally, by Exit Sub or by an
            ' exception.
            return_data.Dispose()
            ' This runs on every way out of the Try, including each Exit Sub after a validation
            ' message and the Exit Sub in Catch. The connection is therefore closed at the end of
            ' every click.
            connection.Close()
        End Try
        ' These two lines run only when the Try finishes without Exit Sub. Every early exit and
        ' the Catch block reset the cursor and the label themselves, because Exit Sub skips these
        ' lines.
        Label_Connecting.Visible = False
        ' After a save that reaches the worker, the cursor returns to normal here while
        ' BackgroundWorker2 may still be running, so the form looks idle before the background
        ' work has ended.
        Cursor = Cursors.Default
    End Sub


End Class
