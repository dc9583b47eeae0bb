Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports EASendMail

Partial Public Class preferences
    Inherits Form

    ''' <summary>
    ''' Validates the preferences form and writes each setting to the TableName2 row whose KB_ID
    ''' matches My.Settings.KB_ID, in a fixed order: association name, Gmail account, app password,
    ''' officer incentive, the bill types, then the activation date and the expense months. Each
    ''' section that turns something on also appends a timestamped row to TableName4, using whatever
    ''' TextBox_Log holds after Log is called. The first failed check shows a message, focuses the
    ''' field and leaves, and the sections before it stay written. On success a background worker is
    ''' started. One shared connection is opened here and closed again in Finally.
    ''' </summary>
    Private Sub Button_Preferences_Save_Click(sender As Object, e As EventArgs) Handles Button_Preferences_Save.Click
        Dim state As Boolean = True
        ' The wait cursor and the connecting label stay on for the whole save. Every exit path
        ' below sets them back, including each validation exit and the Catch, so any new early
        ' exit must do the same or the form keeps its busy cursor.
        Cursor = Cursors.WaitCursor
        Label_Connecting.Visible = True
        Try
            ' Open is called only from the Closed state, because calling it on a connection that
            ' is already open throws. The Finally block closes it again, so each click opens and
            ' closes it once.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            'Association Name
            If TextBox_HOA_Name.Text = String.Empty Then
                ' The cursor and label are reset before the modal message, so the form looks idle
                ' while the user reads it. Every validation failure in this handler repeats this
                ' reset, message and exit sequence.
                Cursor = Cursors.Default
                Label_Connecting.Visible = False
                MsgBox("Name of association is required.", MsgBoxStyle.Information, "AlbeLia®")
                ' SelectAll followed by Focus puts the caret in the box at fault with its text
                ' highlighted, so typing replaces the bad value. The later field checks use the
                ' same pattern.
                TextBox_HOA_Name.SelectAll()
                TextBox_HOA_Name.Focus()
                ' Exit Sub from inside Try still runs the Finally block, so the connection is
                ' closed on this validation exit too. Nothing later in the handler runs, including
                ' the worker start.
                Exit Sub
            Else
                ' The update touches only the row whose KB_ID equals the saved setting.
                ' EscapeString backslash-escapes quote characters, so a name such as Hill's Park
                ' stays inside the single-quoted literal. Each section issues its own update, so
                ' the row changes one group of columns at a time rather than in a single
                ' statement.
                ExecuteNonQuery("update " & TableName2 &
                                " set HOA_Name='" & MySqlHelper.EscapeString(TextBox_HOA_Name.Text) &
                                "' where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID.ToString()) & "'", connection)


                'log
                Log("Association name updated to " & TextBox_HOA_Name.Text)
                ' The log row pairs KB_ID with the current local time in yyyy-MM-dd HH:mm:ss form
                ' (24-hour clock, so a quarter past two in the afternoon is written 14:15:00) and
                ' with the text of TextBox_Log as it stands after the Log call above. Every
                ' logging insert in this handler has this shape.
                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values " &
                                "('" & MySqlHelper.EscapeString(My.Settings.KB_ID.ToString()) &
                                "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") &
                                "','" & MySqlHelper.EscapeString(TextBox_Log.Text) &
                                "')", connection)
                ' Clearing the box after each insert keeps one section's log text from being
                ' carried into the next section's insert.
                TextBox_Log.Clear()
            End If

            'Gmail Account
            If TextBox_Gmail_ID.Text = String.Empty Then
                Cursor = Cursors.Default
                Label_Connecting.Visible = False
                MsgBox("Gmail Account is required.", MsgBoxStyle.Information, "AlbeLia®")
                TextBox_Gmail_ID.SelectAll()
                TextBox_Gmail_ID.Focus()
                Exit Sub
            Else
                ' This uses the same single-column update and escaping as the association name,
                ' with Gmail_ID as the column.
                ExecuteNonQuery("update " & TableName2 &
                                " set Gmail_ID='" & MySqlHelper.EscapeString(TextBox_Gmail_ID.Text) &
                                "' where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID.ToString()) & "'", connection)


                'log
                Log("Gmail Account updated to " & TextBox_Gmail_ID.Text)
                ' This log text embeds the new account value, because the Log call above includes
                ' TextBox_Gmail_ID.Text in its message.
                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values " &
                                "('" & MySqlHelper.EscapeString(My.Settings.KB_ID.ToString()) &
                                "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") &
                                "','" & MySqlHelper.EscapeString(TextBox_Log.Text) &
                                "')", connection)
                TextBox_Log.Clear()
            End If

            'App Password
            If TextBox_App_Password.Text = String.Empty Then
                Cursor = Cursors.Default
                Label_Connecting.Visible = False
                MsgBox("App Password is required.", MsgBoxStyle.Information, "AlbeLia®")
                TextBox_App_Password.SelectAll()
                TextBox_App_Password.Focus()
                Exit Sub
            Else
                ' The password text is stored in App_Password exactly as typed. EscapeString
                ' changes only its quoting inside the statement.
                ExecuteNonQuery("update " & TableName2 &
                                " set App_Password='" & MySqlHelper.EscapeString(TextBox_App_Password.Text) &
                                "' where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID.ToString()) & "'", connection)


                'log
                Log("App Password updated.")
                ' Unlike the name and Gmail entries, the Log message for this section carries no
                ' password value. The inserted log row therefore never holds the password.
                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values " &
                                "('" & MySqlHelper.EscapeString(My.Settings.KB_ID.ToString()) &
                                "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") &
                                "','" & MySqlHelper.EscapeString(TextBox_Log.Text) &
                                "')", connection)
                TextBox_Log.Clear()
            End If

            'Officer Monthly Incentive
            Dim strmoiamount As String
            ' An unchecked OMI box means an incentive is wanted: an amount is required and OMI is
            ' stored as 'Yes'. A checked box takes the Else branch further down, which stores 0
            ' and 'No'.
            If CheckBox_OMI.Checked = False Then
                If TextBox_Incentive.Text = String.Empty Then
                    Label_Connecting.Visible = False
                    Cursor = Cursors.Default
                    MsgBox("Officer monthly incentive amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                    TextBox_Incentive.SelectAll()
                    TextBox_Incentive.Focus()
                    Exit Sub
                Else
                    ' TrimEnd(".") removes every trailing period, so a half-typed "250." or
                    ' "250.." becomes "250" before conversion. A period inside the number is kept
                    ' as the decimal point, so "250.5" is unchanged.
                    strmoiamount = TextBox_Incentive.Text
                    strmoiamount = strmoiamount.TrimEnd(".")
                    ' CDec throws on text that is not a number, such as "12a". That lands in the
                    ' Catch, which shows the exception message instead of a field-specific one and
                    ' does not focus the box.
                    officer_incentive_amount = CDec(strmoiamount)
                    ' Zero and negative values are refused here. "-5" converts without error, so
                    ' this comparison is what stops it.
                    If officer_incentive_amount <= 0 Then
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("Officer monthly incentive amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_Incentive.SelectAll()
                        TextBox_Incentive.Focus()
                        Exit Sub
                    End If
                    ' The upper bound is strict: 99998.99 is accepted and 99999 is refused.
                    ' officer_incentive_amount already holds the refused value when the message
                    ' shows, because it is assigned before any check.
                    If officer_incentive_amount < 99999 Then
                        ' The & operator turns the decimal into text, which is stored in quotes.
                        ' OMI='Yes' is set in the same statement, so the amount and its flag
                        ' always change together.
                        ExecuteNonQuery("update " & TableName2 &
                                        " set Officer_Monthly_Incentive='" & officer_incentive_amount &
                                        "',OMI='Yes' where KB_ID='" & My.Settings.KB_ID & "'", connection)


                        'log
                        Log("Officer monthly incentive is activated.")
                        ' This logging insert builds its values without EscapeString, so its text
                        ' goes into the literal exactly as it stands.
                        ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values " &
                                        "('" & My.Settings.KB_ID &
                                        "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") &
                                        "','" & TextBox_Log.Text &
                                        "')", connection)
                        ' As in the earlier sections, the box is cleared so this entry's text does
                        ' not reach the next insert.
                        TextBox_Log.Clear()
                    Else
                        ' The amount was at least 99999, for example "120000". Nothing has been
                        ' written for the incentive yet, so the table keeps its previous incentive
                        ' values.
                        Label_Connecting.Visible = False
                        Cursor = Cursors.Default
                        MsgBox("Officer monthly incentive amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                        TextBox_Incentive.SelectAll()
                        TextBox_Incentive.Focus()
                        Exit Sub
                    End If
                End If
            Else
                ' With the OMI box checked, the incentive is zeroed in both the variable and the
                ' table and OMI becomes 'No'. No log row is written for this case.
                officer_incentive_amount = 0
                ExecuteNonQuery("update " & TableName2 &
                                " set Officer_Monthly_Incentive='" & officer_incentive_amount &
                                "',OMI='No' where KB_ID='" & My.Settings.KB_ID & "'", connection)


            End If

            'Bills
            If CheckBox_Other.Checked Or CheckBox_New_Tenant.Checked Or CheckBox_Membership.Checked Or CheckBox_Parking.Checked Or CheckBox_Electricity.Checked Or CheckBox_Water.Checked Or CheckBox_Monthly_Dues.Checked Then
                Dim strmdfaamount As String
                Dim strmdpsmamount As String
                Dim strwraterate As String
                Dim strwminimum As String
                Dim strwconnection As String
                Dim strpamount As String
                Dim strerate As String
                Dim strntrate As String
                ' Select Case True runs the first Case whose expression is True, so with one Case
                ' plus Case Else it works as an If/Else on the checkbox. Each bill section below
                ' has this shape and runs on its own, so several bill types can be on at once.
                Select Case True

                    'Monthly Dues
                    Case CheckBox_Monthly_Dues.Checked = True
                        ' The fixed-amount radio is tested first. If it is checked, the
                        ' per-square-meter branch is not considered.
                        If RadioButton_Monthly_Dues_FA.Checked Then
                            ' An empty fixed-amount box stops the save before any monthly dues
                            ' column is changed.
                            If TextBox_Monthly_Dues_FA.Text = String.Empty Then
                                Label_Connecting.Visible = False
                                Cursor = Cursors.Default
                                MsgBox("Monthly dues fixed amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                                TextBox_Monthly_Dues_FA.SelectAll()
                                TextBox_Monthly_Dues_FA.Focus()
                                Exit Sub
                            Else
                                ' These shared flags are set before the amount checks. After a
                                ' refused amount they hold "Yes" while the table keeps its
                                ' previous values.
                                monthly_dues_bill = "Yes"
                                monthly_dues_fixed_amount = "Yes"

                                strmdfaamount = TextBox_Monthly_Dues_FA.Text
                                strmdfaamount = strmdfaamount.TrimEnd(".")
                                ' The same trim and conversion apply here as for the incentive:
                                ' "1500." becomes 1500.
                                monthly_dues_amount = CDec(strmdfaamount)

                                ' This section checks the positive case first and handles zero or
                                ' below in the outer Else further down. The incentive section
                                ' checks in the opposite order, but the effect is the same.
                                If monthly_dues_amount > 0 Then

                                    ' The fixed-amount ceiling is 99999, exclusive. The
                                    ' per-square-meter branch below uses 9999, so a figure of 9999
                                    ' is accepted as a fixed amount but refused as a
                                    ' per-square-meter rate.
                                    If monthly_dues_amount < 99999 Then
                                        ' Amount, bill flag and fixed-amount flag are written in
                                        ' one statement. Monthly_Dues_Fixed_Amount = 'Yes' here
                                        ' and 'No' in the other branch tells fixed amounts apart
                                        ' from per-square-meter ones, as the prompt below words
                                        ' it.
                                        ExecuteNonQuery("update " & TableName2 &
                                              " set Monthly_Dues='" & monthly_dues_amount &
                                              "',Monthly_Dues_Bill='" & monthly_dues_bill &
                                              "',Monthly_Dues_Fixed_Amount='" & monthly_dues_fixed_amount &
                                              "' where KB_ID='" & My.Settings.KB_ID & "'", connection)


                                        'log
                                        Log("Monthly dues bill is activated.")
                                        ' This log row is written only after the update, so a
                                        ' failure in the update throws to the Catch and no log row
                                        ' is added.
                                        ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values " &
                                                        "('" & My.Settings.KB_ID &
                                                        "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") &
                                                        "','" & TextBox_Log.Text &
                                                        "')", connection)
                                        TextBox_Log.Clear()
                                    Else
                                        Label_Connecting.Visible = False
                                        Cursor = Cursors.Default
                                        MsgBox("Monthly dues amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                        TextBox_Monthly_Dues_FA.SelectAll()
                                        TextBox_Monthly_Dues_FA.Focus()
                                        Exit Sub
                                    End If
                                Else
                                    ' Reached for zero or negative input such as "0" or "-10". The
                                    ' variables already hold the new flags and amount, but the
                                    ' table is unchanged.
                                    Label_Connecting.Visible = False
                                    Cursor = Cursors.Default
                                    MsgBox("Monthly dues amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                                    TextBox_Monthly_Dues_FA.SelectAll()
                                    TextBox_Monthly_Dues_FA.Focus()
                                    Exit Sub
                                End If

                            End If

                        ElseIf RadioButton_Monthly_Dues_PSM.Checked Then


                            ' The per-square-meter branch runs only when the fixed-amount radio is
                            ' not checked. It validates TextBox_Monthly_Dues_PSM instead of the
                            ' fixed-amount box.
                            If TextBox_Monthly_Dues_PSM.Text = String.Empty Then
                                Label_Connecting.Visible = False
                                Cursor = Cursors.Default
                                MsgBox("Monthly dues amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                                TextBox_Monthly_Dues_PSM.SelectAll()
                                TextBox_Monthly_Dues_PSM.Focus()
                                Exit Sub
                            Else
                                monthly_dues_bill = "Yes"
                                ' "No" in Monthly_Dues_Fixed_Amount is what marks the stored
                                ' Monthly_Dues as a per-square-meter figure rather than a fixed
                                ' one.
                                monthly_dues_fixed_amount = "No"

                                strmdpsmamount = TextBox_Monthly_Dues_PSM.Text
                                strmdpsmamount = strmdpsmamount.TrimEnd(".")
                                monthly_dues_amount = CDec(strmdpsmamount)

                                If monthly_dues_amount > 0 Then

                                    ' The per-square-meter ceiling is 9999, exclusive: 9998.5 is
                                    ' accepted and 9999 is refused with the "too much" message.
                                    If monthly_dues_amount < 9999 Then
                                        ExecuteNonQuery("update " & TableName2 &
                                              " set Monthly_Dues='" & monthly_dues_amount &
                                              "',Monthly_Dues_Bill='" & monthly_dues_bill &
                                              "',Monthly_Dues_Fixed_Amount='" & monthly_dues_fixed_amount &
                                              "' where KB_ID='" & My.Settings.KB_ID & "'", connection)


                                        'log
                                        Log("Monthly dues bill is activated.")
                                        ' This log row is identical to the fixed-amount one. Log
                                        ' is called with the same message, so the two modes cannot
                                        ' be told apart in the log.
                                        ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values " &
                                                        "('" & My.Settings.KB_ID &
                                                        "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") &
                                                        "','" & TextBox_Log.Text &
                                                        "')", connection)
                                        TextBox_Log.Clear()
                                    Else
                                        Label_Connecting.Visible = False
                                        Cursor = Cursors.Default
                                        MsgBox("Monthly dues amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                        TextBox_Monthly_Dues_PSM.SelectAll()
                                        TextBox_Monthly_Dues_PSM.Focus()
                                        Exit Sub
                                    End If
                                Else
                                    Label_Connecting.Visible = False
                                    Cursor = Cursors.Default
                                    MsgBox("Monthly dues amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                                    TextBox_Monthly_Dues_PSM.SelectAll()
                                    TextBox_Monthly_Dues_PSM.Focus()
                                    Exit Sub
                                End If

                            End If

                        ElseIf RadioButton_Monthly_Dues_FA.Checked = False And RadioButton_Monthly_Dues_PSM.Checked = False Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Select if monthly dues per unit amount is fixed or per square meter.", MsgBoxStyle.Information, "AlbeLia®")
                            Exit Sub
                        End If
                    ' With monthly dues unchecked, the bill flag becomes "No" and the amount 0 in
                    ' both the variables and the table. Monthly_Dues_Fixed_Amount is left
                    ' untouched, and no log row is written.
                    Case Else
                        monthly_dues_bill = "No"
                        monthly_dues_amount = 0
                        ExecuteNonQuery("update " & TableName2 &
                                                                 " set Monthly_Dues='" & monthly_dues_amount &
                                                                 "',Monthly_Dues_Bill='" & monthly_dues_bill &
                                                                 "' where KB_ID='" & My.Settings.KB_ID & "'", connection)

                End Select

                'Water
                Select Case True
                    ' The water section requires all three boxes to be filled before any
                    ' conversion. The ElseIf chain reports the first empty box in the order rate,
                    ' minimum, connection fee.
                    Case CheckBox_Water.Checked = True
                        If TextBox_Water_Rate.Text = String.Empty Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Water rate amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Water_Rate.SelectAll()
                            TextBox_Water_Rate.Focus()
                            Exit Sub
                        ElseIf TextBox_Water_Minimum.Text = String.Empty Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Water minimum fee amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Water_Minimum.SelectAll()
                            TextBox_Water_Minimum.Focus()
                            Exit Sub
                        ElseIf TextBox_Water_Connection.Text = String.Empty Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Water connection fee amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Water_Connection.SelectAll()
                            TextBox_Water_Connection.Focus()
                            Exit Sub
                        Else

                            ' water_bill is set to "Yes" before the numeric checks, so it stays
                            ' "Yes" in memory even if a later value is refused.
                            water_bill = "Yes"

                            strwraterate = TextBox_Water_Rate.Text
                            strwraterate = strwraterate.TrimEnd(".")
                            ' Each value is converted only after the one before it has passed its
                            ' above-zero check. A bad minimum is not reported while the rate is
                            ' still invalid.
                            water_rate = CDec(strwraterate)

                            ' A rate of 0 or less, for example "0.", which trims to "0", stops
                            ' here. Minimum and connection fee are not converted at all.
                            If water_rate > 0 Then
                                strwminimum = TextBox_Water_Minimum.Text
                                strwminimum = strwminimum.TrimEnd(".")
                                water_minimum = CDec(strwminimum)


                                ' The minimum fee gets only the above-zero check, with no upper
                                ' limit.
                                If water_minimum > 0 Then
                                    strwconnection = TextBox_Water_Connection.Text
                                    strwconnection = strwconnection.TrimEnd(".")
                                    water_connection = CDec(strwconnection)

                                    ' Only the connection fee has a ceiling (below 99999). Rate
                                    ' and minimum need only be above zero, so a rate of 150000
                                    ' passes.
                                    If water_connection > 0 Then
                                        If water_connection < 99999 Then
                                            ' All four columns go in one statement, so the bill
                                            ' flag is never stored without its three amounts.
                                            ExecuteNonQuery("update " & TableName2 & " Set Water_Bill='" & water_bill &
                                                            "',Water_Rate='" & water_rate &
                                                            "',Water_Minimum='" & water_minimum &
                                                            "',Water_Connection_Fee='" & water_connection &
                                                            "' where KB_ID='" & My.Settings.KB_ID & "'", connection)


                                            'log
                                            Log("Water bill is activated.")
                                            ' Water logging happens once for the whole section,
                                            ' not once per field, and only after all three values
                                            ' were accepted and saved.
                                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values " &
                                                                "('" & My.Settings.KB_ID &
                                                                "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") &
                                                                "','" & TextBox_Log.Text &
                                                                "')", connection)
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
                                    MsgBox("Water minimum amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                                    TextBox_Water_Minimum.SelectAll()
                                    TextBox_Water_Minimum.Focus()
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

                    ' With water unchecked, all three amounts are zeroed in both the variables and
                    ' the table, the flag becomes "No", and no log row is written.
                    Case Else
                        water_bill = "No"
                        water_rate = 0
                        water_minimum = 0
                        water_connection = 0
                        ExecuteNonQuery("update " & TableName2 &
                                                               " set Water_Bill='" & water_bill &
                                                               "',Water_Rate='" & water_rate &
                                                               "',Water_Minimum='" & water_minimum &
                                                               "',Water_Connection_Fee='" & water_connection &
                                                               "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                End Select

                'Electricity
                Select Case True
                    ' Electricity follows the water section step for step: the same three boxes in
                    ' the same order, the same above-zero checks and a ceiling on the connection
                    ' fee only.
                    Case CheckBox_Electricity.Checked = True
                        If TextBox_Electricity_Rate.Text = String.Empty Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("electricity rate amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Electricity_Rate.SelectAll()
                            TextBox_Electricity_Rate.Focus()
                            Exit Sub
                        ElseIf TextBox_Electricity_Minimum.Text = String.Empty Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("electricity minimum fee amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Electricity_Minimum.SelectAll()
                            TextBox_Electricity_Minimum.Focus()
                            Exit Sub
                        ElseIf TextBox_Electricity_Connection.Text = String.Empty Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("electricity connection fee amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Electricity_Connection.SelectAll()
                            TextBox_Electricity_Connection.Focus()
                            Exit Sub
                        Else

                            electricity_bill = "Yes"

                            strerate = TextBox_Electricity_Rate.Text
                            strerate = strerate.TrimEnd(".")
                            ' electricity_rate is assigned before its check, so a refused rate
                            ' still stays in the variable after the handler exits.
                            electricity_rate = CDec(strerate)

                            If electricity_rate > 0 Then
                                Dim strem As String
                                strem = TextBox_Electricity_Minimum.Text
                                strem = strem.TrimEnd(".")
                                ' strem and stremp are declared inside their branches because no
                                ' other section uses them, unlike the water strings declared at
                                ' the top of the bill block.
                                electricity_minimum = CDec(strem)

                                If electricity_minimum > 0 Then
                                    Dim stremp As String
                                    stremp = TextBox_Electricity_Connection.Text
                                    stremp = stremp.TrimEnd(".")
                                    electricity_connection = CDec(stremp)

                                    If electricity_connection > 0 Then
                                        ' As with water, only the connection fee is capped, at
                                        ' 99999 exclusive. For example, 99998 is accepted and
                                        ' 99999 is refused.
                                        If electricity_connection < 99999 Then
                                            ' The flag and three amounts are written together, in
                                            ' the same way as the water update.
                                            ExecuteNonQuery("update " & TableName2 & " Set Electricity_Bill='" & electricity_bill &
                                                        "',Electricity_Rate='" & electricity_rate &
                                                        "',Electricity_Minimum='" & electricity_minimum &
                                                        "',Electricity_Connection_Fee='" & electricity_connection &
                                                        "' where KB_ID='" & My.Settings.KB_ID & "'", connection)


                                            'log
                                            Log("Electricity bill is activated.")
                                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values " &
                                                                "('" & My.Settings.KB_ID &
                                                                "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") &
                                                                "','" & TextBox_Log.Text &
                                                                "')", connection)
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
                                    MsgBox("Electricity minimum amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                                    TextBox_Electricity_Minimum.SelectAll()
                                    TextBox_Electricity_Minimum.Focus()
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

                    Case Else
                        electricity_bill = "No"
                        electricity_rate = 0
                        electricity_minimum = 0
                        electricity_connection = 0
                        ' With electricity unchecked, the flag becomes "No" and all three amounts
                        ' 0. The same four columns are named here in a different letter case from
                        ' the update above.
                        ExecuteNonQuery("update " & TableName2 &
                                                          " set Electricity_Bill='" & electricity_bill &
                                                          "',electricity_Rate='" & electricity_rate &
                                                          "',electricity_Minimum='" & electricity_minimum &
                                                          "',electricity_Connection_Fee='" & electricity_connection &
                                                          "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                End Select

                'Parking
                Select Case True
                    ' Parking has a single fee and no fixed or per-square-meter choice, so there
                    ' are no radio buttons to check.
                    Case CheckBox_Parking.Checked = True
                        If TextBox_Parking_Fee.Text = String.Empty Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Parking fee amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Parking_Fee.SelectAll()
                            TextBox_Parking_Fee.Focus()
                            Exit Sub
                        Else

                            parking_bill = "Yes"

                            strpamount = TextBox_Parking_Fee.Text
                            strpamount = strpamount.TrimEnd(".")
                            ' parking_monthly_fee goes into the column Parking_Fee_Per_Vehicle, so
                            ' the same number is stored under both names.
                            parking_monthly_fee = CDec(strpamount)

                            If parking_monthly_fee > 0 Then
                                ' The parking ceiling is 9999, exclusive, lower than the 99999
                                ' used by the fixed-amount sections. A fee of 9999 is refused.
                                If parking_monthly_fee < 9999 Then
                                    ExecuteNonQuery("update " & TableName2 &
                                            " set Parking_Fee_Per_Vehicle='" & parking_monthly_fee &
                                            "',Parking_Bill='" & parking_bill &
                                            "' where KB_ID='" & My.Settings.KB_ID & "'", connection)


                                    'log
                                    Log("Parking bill is activated.")
                                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values " &
                                            "('" & My.Settings.KB_ID &
                                            "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") &
                                            "','" & TextBox_Log.Text &
                                            "')", connection)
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

                    ' With parking unchecked, the fee is zeroed and the flag set to "No" in both
                    ' memory and table, without a log row.
                    Case Else
                        parking_bill = "No"
                        parking_monthly_fee = 0
                        ExecuteNonQuery("update " & TableName2 &
                                            " set Parking_Fee_Per_Vehicle='" & parking_monthly_fee &
                                            "',Parking_Bill='" & parking_bill &
                                            "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                End Select

                'Membership Fee
                Select Case True
                    ' Membership follows the monthly dues section exactly: a radio chooses fixed
                    ' or per square meter, and the ceilings are 99999 and 9999.
                    Case CheckBox_Membership.Checked = True
                        ' strmfamount is shared by both radio branches. Only one branch runs, so
                        ' they never overwrite each other's value.
                        Dim strmfamount As String
                        If RadioButton_Membership_FA.Checked Then


                            If TextBox_Membership_FA.Text = String.Empty Then
                                Label_Connecting.Visible = False
                                Cursor = Cursors.Default
                                MsgBox("Membership fee fixed amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                                TextBox_Membership_FA.SelectAll()
                                TextBox_Membership_FA.Focus()
                                Exit Sub
                            Else
                                membership_fee_bill = "Yes"
                                membership_fee_fixed_amount = "Yes"
                                strmfamount = TextBox_Membership_FA.Text
                                strmfamount = strmfamount.TrimEnd(".")
                                ' "800." trims to "800" and converts to 800 before the range
                                ' checks.
                                membership_amount = CDec(strmfamount)

                                If membership_amount > 0 Then

                                    ' The fixed-amount ceiling is 99999, exclusive, compared with
                                    ' 9999 in the per-square-meter branch below.
                                    If membership_amount < 99999 Then
                                        ExecuteNonQuery("update " & TableName2 &
                                                " set Membership_Fee='" & membership_amount &
                                                "',Membership_Bill='" & membership_fee_bill &
                                                "',Membership_Fixed_Amount='" & membership_fee_fixed_amount &
                                                "' where KB_ID='" & My.Settings.KB_ID & "'", connection)


                                        'log
                                        Log("Membership fee bill is activated.")
                                        ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values " &
                                                "('" & My.Settings.KB_ID &
                                                "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") &
                                                "','" & TextBox_Log.Text &
                                                "')", connection)
                                        TextBox_Log.Clear()
                                    Else
                                        Label_Connecting.Visible = False
                                        Cursor = Cursors.Default
                                        MsgBox("Membership fee amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                        TextBox_Membership_FA.SelectAll()
                                        TextBox_Membership_FA.Focus()
                                        Exit Sub
                                    End If
                                Else
                                    Label_Connecting.Visible = False
                                    Cursor = Cursors.Default
                                    MsgBox("Membership fee amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                                    TextBox_Membership_FA.SelectAll()
                                    TextBox_Membership_FA.Focus()
                                    Exit Sub
                                End If
                            End If

                        ElseIf RadioButton_Membership_PSM.Checked Then


                            If TextBox_Membership_PSM.Text = String.Empty Then
                                Label_Connecting.Visible = False
                                Cursor = Cursors.Default
                                MsgBox("Membership fee amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                                TextBox_Membership_PSM.SelectAll()
                                TextBox_Membership_PSM.Focus()
                                Exit Sub
                            Else
                                membership_fee_bill = "Yes"
                                ' Membership_Fixed_Amount = 'No' marks the stored fee as per
                                ' square meter.
                                membership_fee_fixed_amount = "No"
                                strmfamount = TextBox_Membership_PSM.Text
                                strmfamount = strmfamount.TrimEnd(".")
                                membership_amount = CDec(strmfamount)

                                If membership_amount > 0 Then

                                    ' A per-square-meter fee of 9999 or more is refused, for
                                    ' example "12000".
                                    If membership_amount < 9999 Then
                                        ExecuteNonQuery("update " & TableName2 &
                                                " set Membership_Fee='" & membership_amount &
                                                "',Membership_Bill='" & membership_fee_bill &
                                                "',Membership_Fixed_Amount='" & membership_fee_fixed_amount &
                                                "' where KB_ID='" & My.Settings.KB_ID & "'", connection)


                                        'log
                                        Log("Membership fee bill is activated.")
                                        ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values " &
                                                "('" & My.Settings.KB_ID &
                                                "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") &
                                                "','" & TextBox_Log.Text &
                                                "')", connection)
                                        TextBox_Log.Clear()
                                    Else
                                        Label_Connecting.Visible = False
                                        Cursor = Cursors.Default
                                        MsgBox("Membership fee amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                        TextBox_Membership_PSM.SelectAll()
                                        TextBox_Membership_PSM.Focus()
                                        Exit Sub
                                    End If
                                Else
                                    Label_Connecting.Visible = False
                                    Cursor = Cursors.Default
                                    MsgBox("Membership fee amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                                    TextBox_Membership_PSM.SelectAll()
                                    TextBox_Membership_PSM.Focus()
                                    Exit Sub
                                End If
                            End If

                        ElseIf RadioButton_Membership_FA.Checked = False And RadioButton_Membership_PSM.Checked = False Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Select if membership fee per unit amount is fixed or per square meter.", MsgBoxStyle.Information, "AlbeLia®")
                            Exit Sub
                        End If

                    ' With membership unchecked, the flag becomes "No" and the fee 0.
                    ' Membership_Fixed_Amount keeps its old value, and no log row is written.
                    Case Else
                        membership_fee_bill = "No"
                        membership_amount = 0
                        ExecuteNonQuery("update " & TableName2 &
                                                                  " set Membership_Fee='" & membership_amount &
                                                                  "',Membership_Bill='" & membership_fee_bill &
                                                                  "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                End Select


                'New tenant
                Select Case True
                    ' The new tenant fee uses the same fixed or per-square-meter layout and the
                    ' same two ceilings as membership and monthly dues.
                    Case CheckBox_New_Tenant.Checked = True
                        If RadioButton_New_Tenant_FA.Checked Then


                            If TextBox_New_Tenant_FA.Text = String.Empty Then
                                Label_Connecting.Visible = False
                                Cursor = Cursors.Default
                                MsgBox("New tenant fee fixed amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                                TextBox_New_Tenant_FA.SelectAll()
                                TextBox_New_Tenant_FA.Focus()
                                Exit Sub
                            Else
                                new_tenant_fee_bill = "Yes"
                                new_tenant_fee_fixed_amount = "Yes"
                                ' strntrate holds whichever box is active. The fixed branch reads
                                ' TextBox_New_Tenant_FA and the per-square-meter branch reads
                                ' TextBox_New_Tenant_PSM.
                                strntrate = TextBox_New_Tenant_FA.Text
                                strntrate = strntrate.TrimEnd(".")
                                new_tenant_amount = CDec(strntrate)

                                If new_tenant_amount > 0 Then

                                    ' The fixed new tenant fee must be above zero and below 99999.
                                    If new_tenant_amount < 99999 Then
                                        ExecuteNonQuery("update " & TableName2 &
                                                " set New_Tenant_Fee='" & new_tenant_amount &
                                                "',New_Tenant_Bill='" & new_tenant_fee_bill &
                                                "',New_Tenant_Fixed_Amount='" & new_tenant_fee_fixed_amount &
                                                "' where KB_ID='" & My.Settings.KB_ID & "'", connection)


                                        'log
                                        Log("New tenant fee bill is activated.")
                                        ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values " &
                                                "('" & My.Settings.KB_ID &
                                                "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") &
                                                "','" & TextBox_Log.Text &
                                                "')", connection)
                                        TextBox_Log.Clear()
                                    Else
                                        Label_Connecting.Visible = False
                                        Cursor = Cursors.Default
                                        MsgBox("New tenant fee amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                        TextBox_New_Tenant_FA.SelectAll()
                                        TextBox_New_Tenant_FA.Focus()
                                        Exit Sub
                                    End If
                                Else
                                    Label_Connecting.Visible = False
                                    Cursor = Cursors.Default
                                    MsgBox("New tenant fee amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                                    TextBox_New_Tenant_FA.SelectAll()
                                    TextBox_New_Tenant_FA.Focus()
                                    Exit Sub
                                End If
                            End If

                        ElseIf RadioButton_New_Tenant_PSM.Checked Then


                            If TextBox_New_Tenant_PSM.Text = String.Empty Then
                                Label_Connecting.Visible = False
                                Cursor = Cursors.Default
                                MsgBox("New tenant fee amount is required.", MsgBoxStyle.Information, "AlbeLia®")
                                TextBox_New_Tenant_PSM.SelectAll()
                                TextBox_New_Tenant_PSM.Focus()
                                Exit Sub
                            Else
                                new_tenant_fee_bill = "Yes"
                                ' "No" here marks the new tenant fee as per square meter in
                                ' New_Tenant_Fixed_Amount.
                                new_tenant_fee_fixed_amount = "No"
                                strntrate = TextBox_New_Tenant_PSM.Text
                                strntrate = strntrate.TrimEnd(".")
                                new_tenant_amount = CDec(strntrate)

                                If new_tenant_amount > 0 Then

                                    ' The per-square-meter new tenant fee must be above zero and
                                    ' below 9999. For example, 9998 passes and 9999 is refused.
                                    If new_tenant_amount < 9999 Then
                                        ExecuteNonQuery("update " & TableName2 &
                                                " set New_Tenant_Fee='" & new_tenant_amount &
                                                "',New_Tenant_Bill='" & new_tenant_fee_bill &
                                                "',New_Tenant_Fixed_Amount='" & new_tenant_fee_fixed_amount &
                                                "' where KB_ID='" & My.Settings.KB_ID & "'", connection)


                                        'log
                                        Log("New tenant fee bill is activated.")
                                        ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values " &
                                                "('" & My.Settings.KB_ID &
                                                "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") &
                                                "','" & TextBox_Log.Text &
                                                "')", connection)
                                        TextBox_Log.Clear()
                                    Else
                                        Label_Connecting.Visible = False
                                        Cursor = Cursors.Default
                                        MsgBox("New tenant fee amount is too much.", MsgBoxStyle.Information, "AlbeLia®")
                                        TextBox_New_Tenant_PSM.SelectAll()
                                        TextBox_New_Tenant_PSM.Focus()
                                        Exit Sub
                                    End If
                                Else
                                    Label_Connecting.Visible = False
                                    Cursor = Cursors.Default
                                    MsgBox("New tenant fee amount should be greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
                                    TextBox_New_Tenant_PSM.SelectAll()
                                    TextBox_New_Tenant_PSM.Focus()
                                    Exit Sub
                                End If
                            End If

                        ElseIf RadioButton_New_Tenant_FA.Checked = False And RadioButton_New_Tenant_PSM.Checked = False Then
                            Label_Connecting.Visible = False
                            Cursor = Cursors.Default
                            MsgBox("Select if new tenant fee per unit amount is fixed or per square meter.", MsgBoxStyle.Information, "AlbeLia®")
                            Exit Sub
                        End If

                    ' With the new tenant fee unchecked, the flag becomes "No" and the fee 0.
                    ' New_Tenant_Fixed_Amount is left as it was.
                    Case Else
                        new_tenant_fee_bill = "No"
                        new_tenant_amount = 0
                        ExecuteNonQuery("update " & TableName2 &
                                                                   " set New_Tenant_Fee='" & new_tenant_amount &
                                                                   "',New_Tenant_Bill='" & new_tenant_fee_bill &
                                                                   "' where KB_ID='" & My.Settings.KB_ID & "'", connection)

                End Select

                'Other
                Select Case True
                    ' The other bill has no amount to validate. Only its flag is stored, and a log
                    ' row is added when it is turned on.
                    Case CheckBox_Other.Checked = True
                        other_bill = "Yes"
                        ExecuteNonQuery("update " & TableName2 &
                                " set Other_Bill='" & other_bill &
                                "' where KB_ID='" & My.Settings.KB_ID & "'", connection)


                        'log
                        Log("Other bill is activated.")
                        ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values " &
                                            "('" & My.Settings.KB_ID &
                                            "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") &
                                            "','" & TextBox_Log.Text &
                                            "')", connection)
                        TextBox_Log.Clear()
                    ' Turning the other bill off writes only the "No" flag and adds no log row.
                    Case Else
                        other_bill = "No"
                        ExecuteNonQuery("update " & TableName2 &
                                " set Other_Bill='" & other_bill &
                                "' where KB_ID='" & My.Settings.KB_ID & "'", connection)


                End Select


            Else
                ' No bill type is checked. The message shows, and Exit Sub skips the activation
                ' date, the expense months and the worker start. Name, account, password and
                ' incentive stay saved, and Finally closes the connection.
                Label_Connecting.Visible = False
                Cursor = Cursors.Default
                MsgBox("Kindly select at least one bill type.", MsgBoxStyle.Information, "AlbeLia®")
                Exit Sub
            End If

            'Activation Date
            ExecuteNonQuery("update " & TableName2 &
                            " set App_Installation_Date='" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") &
                            "' where KB_ID='" & My.Settings.KB_ID & "'", connection)

            ' The six Previous_Month_Year_Expense columns all receive the value of
            ' FirstDayOfMonth(Date.Now), formatted yyyy-MM-dd with no time part. This runs on
            ' every save that gets this far, together with App_Installation_Date, which was just
            ' set to the current timestamp.
            ExecuteNonQuery("update " & TableName2 &
                            " set Previous_Month_Year_Expense_Electricity='" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") &
                            "',Previous_Month_Year_Expense_Water='" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") &
                            "',Previous_Month_Year_Expense_Security='" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") &
                            "' ,Previous_Month_Year_Expense_Communication='" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") &
                            "',Previous_Month_Year_Expense_Internet='" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") &
                            "',Previous_Month_Year_Expense_CableTV='" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") &
                            "' where KB_ID='" & My.Settings.KB_ID & "'", connection)

            ' Setting this shared flag to False turns off the runtime check that throws when a
            ' control is touched from a thread other than the one that created it. The setting is
            ' process-wide and stays off for every form from this point on.
            Control.CheckForIllegalCrossThreadCalls = False
            ' RunWorkerAsync starts the worker's DoWork on a thread-pool thread and returns at
            ' once, so the Finally below closes the connection right after the start. If the
            ' worker is still busy from an earlier click, RunWorkerAsync throws
            ' InvalidOperationException, which the Catch reports.
            BackgroundWorker1.RunWorkerAsync()
        Catch ex As Exception
            ' Any exception from the database calls, a CDec conversion or the worker start lands
            ' here. Sections written before the failure stay written.
            Cursor = Cursors.Default
            Label_Connecting.Visible = False
            ' Every error gets the internet-connection hint, including conversion errors caused by
            ' non-numeric input in a fee box.
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            ' Closing here and again in Finally does no harm, because Finally checks the state
            ' first and finds the connection already Closed.
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
            ' Exit Sub here skips the two resets after End Try, which this block has already done.
            ' Finally still runs before the handler returns.
            Exit Sub
        Finally
            ' This block runs on every path out of Try: success, each validation Exit Sub and the
            ' Catch. No path leaves the shared connection open.
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
        End Try
        ' This point is reached only when Try completes without an Exit Sub, which means after the
        ' worker has started. The cursor and label return to idle while the worker may still be
        ' running.
        Label_Connecting.Visible = False
        Cursor = Cursors.Default

    End Sub

End Class
