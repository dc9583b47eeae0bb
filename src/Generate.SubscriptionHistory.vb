' Builds two owner-facing views on the Generate form from the MySQL database through the shared
' connection and the LoadDB helper: a tab-aligned subscription payment report written line by line
' to the log box, and an owner list shown in the grid. Each handler opens the connection only if
' it is closed, fills a fresh DataTable, and always closes the connection and disposes the table
' in its Finally block. Every error path resets the cursor and shows the exception text before
' leaving, because Exit Sub skips the cursor reset at the end of the handler. The two grid
' handlers read the past-owner checkbox to decide whether rows without Status 'Present Owner' are
' included.
Imports System.Runtime.InteropServices
Imports MySql.Data.MySqlClient

Partial Public Class Generate
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes the subscription history report for the configured e-mail address over the chosen
    ''' date range. It needs one range option checked, then gets the association name from
    ''' TableName2 and the payment rows from TableName7 before writing the header and the rows to
    ''' the log.
    ''' </summary>
    Private Sub Button_Subsc_Hist_Click(sender As Object, e As EventArgs) Handles Button_Subsc_Hist.Click
        Cursor = Cursors.WaitCursor
        ' The check only confirms that some range option is set. Which query runs is decided again
        ' below, one option at a time.
        If RadioButton_Today.Checked = True Or
                    RadioButton_Yesterday.Checked = True Or
                    RadioButton_This_Week.Checked = True Or
                    RadioButton_Last_Week.Checked = True Or
                    RadioButton_This_Month.Checked = True Or
                    RadioButton_Last_Month.Checked = True Or
                    RadioButton_This_Year.Checked = True Or
                    RadioButton_Last_Year.Checked = True Or
                    RadioButton_FTVB.Checked = True Or
                    RadioButton_Manual.Checked = True Then
            ' The grid's check column is cleared before the report is built, so earlier row
            ' selections do not carry over into the report view.
            CheckBox_Select_All.Checked = False
            For Each Row As DataGridViewRow In DataGridView_Generate.Rows
                CType(Row.Cells(0), DataGridViewCheckBoxCell).Value = False
            Next
            Text = "Generate (AlbeLia®) - Subscription History"
            TextBox_To_Notepad.Text = "Subscription History"
            Button_Export_To_Notepad.Visible = True
            Email_BS_hide()
            Email_memo_hide()
            Dim dt_subhist_main As DataTable = New DataTable
            Dim dt_hoa As DataTable = New DataTable
            Dim period As String = ""
            TextBox_Log.Clear()
            Try
                If connection.State = ConnectionState.Closed Then connection.Open()
                ' The association row is read first because its HOA_Name becomes the report's
                ' title line.
                LoadDB("Select * from " & TableName2 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "'", dt_hoa, connection)
                ' Each range option has its own If block rather than being part of an ElseIf
                ' chain. Each block sets both the period text shown in the report and the matching
                ' query, and every query is ordered by status_update_time.
                If RadioButton_Today.Checked = True Then
                    ' Today and Yesterday compare status_update_time for equality with a single
                    ' value. The week, month and year options use an inclusive BETWEEN on the
                    ' class's start and end values.
                    period = "within today (" & this_day & ")"
                    LoadDB("Select * from " & TableName7 & " where email_address='" & MySqlHelper.EscapeString(My.Settings.E_mail) & "' and status_update_time= '" & this_day & "' order by status_update_time", dt_subhist_main, connection)
                End If
                If RadioButton_Yesterday.Checked = True Then
                    period = "within yesterday (" & yesterday & ")"
                    LoadDB("Select * from " & TableName7 & " where email_address='" & MySqlHelper.EscapeString(My.Settings.E_mail) & "' and status_update_time= '" & yesterday & "' order by status_update_time", dt_subhist_main, connection)
                End If
                If RadioButton_This_Week.Checked = True Then
                    period = "from " & start_of_this_week & " to " & end_of_this_week
                    LoadDB("Select * from " & TableName7 & " where email_address='" & MySqlHelper.EscapeString(My.Settings.E_mail) & "' and status_update_time between '" & start_of_this_week & "' and '" & end_of_this_week & "' order by status_update_time", dt_subhist_main, connection)
                End If
                If RadioButton_Last_Week.Checked = True Then
                    period = "from " & start_of_last_week & " to " & end_of_last_week
                    LoadDB("Select * from " & TableName7 & " where email_address='" & MySqlHelper.EscapeString(My.Settings.E_mail) & "' and status_update_time between '" & start_of_last_week & "' and '" & end_of_last_week & "' order by status_update_time", dt_subhist_main, connection)
                End If
                If RadioButton_This_Month.Checked = True Then
                    period = "from " & start_of_this_month & " to " & end_of_this_month
                    LoadDB("Select * from " & TableName7 & " where email_address='" & MySqlHelper.EscapeString(My.Settings.E_mail) & "' and status_update_time between '" & start_of_this_month & "' and '" & end_of_this_month & "' order by status_update_time", dt_subhist_main, connection)
                End If
                If RadioButton_Last_Month.Checked = True Then
                    period = "from " & start_of_last_month & " to " & end_of_last_month
                    LoadDB("Select * from " & TableName7 & " where email_address='" & MySqlHelper.EscapeString(My.Settings.E_mail) & "' and status_update_time between '" & start_of_last_month & "' and '" & end_of_last_month & "' order by status_update_time", dt_subhist_main, connection)
                End If
                If RadioButton_This_Year.Checked = True Then
                    period = "from " & start_of_this_year & " to " & end_of_this_year
                    LoadDB("Select * from " & TableName7 & " where email_address='" & MySqlHelper.EscapeString(My.Settings.E_mail) & "' and status_update_time between '" & start_of_this_year & "' and '" & end_of_this_year & "' order by status_update_time", dt_subhist_main, connection)
                End If
                If RadioButton_Last_Year.Checked = True Then
                    period = "from " & start_of_last_year & " to " & end_of_last_year
                    LoadDB("Select * from " & TableName7 & " where email_address='" & MySqlHelper.EscapeString(My.Settings.E_mail) & "' and status_update_time between '" & start_of_last_year & "' and '" & end_of_last_year & "' order by status_update_time", dt_subhist_main, connection)
                End If
                If RadioButton_FTVB.Checked = True Then
                    ' FTVB puts no date condition on the query, so it returns every row for the
                    ' e-mail address. Its period text is stamped with the current local time.
                    period = "as of " & Date.Now.ToString
                    LoadDB("Select * from " & TableName7 & " where email_address='" & MySqlHelper.EscapeString(My.Settings.E_mail) & "' order by status_update_time", dt_subhist_main, connection)
                End If
                If RadioButton_Manual.Checked = True Then
                    period = "from " & DateTimePicker_Start.Value.ToString("yyyy-MM-dd") & " to " & DateTimePicker_End.Value.ToString("yyyy-MM-dd")
                    ' Only the date parts are compared, so a start and end on the same day are
                    ' accepted. For example, start on the 5th and end on the 1st of the same month
                    ' gives 1 < 5, shows the warning and loads nothing. Exit Sub here still runs
                    ' the Finally block, which closes the connection.
                    If DateTimePicker_End.Value.Date < DateTimePicker_Start.Value.Date Then
                        Cursor = Cursors.Default
                        MsgBox("Warning! The TO date is earlier than the FROM date in DATE RANGE FILTER.", MsgBoxStyle.Information, "AlbeLia®")
                        Exit Sub
                    End If
                    ' The manual range uses the same yyyy-MM-dd strings that the period text
                    ' shows, so the report header matches the bounds that were queried.
                    LoadDB("Select * from " & TableName7 & " where email_address='" & MySqlHelper.EscapeString(My.Settings.E_mail) & "' and status_update_time between '" & DateTimePicker_Start.Value.ToString("yyyy-MM-dd") & "' and '" & DateTimePicker_End.Value.ToString("yyyy-MM-dd") & "' order by status_update_time", dt_subhist_main, connection)
                End If
                ' Rows(0) assumes the KB_ID lookup found a row. If the table is empty, the index
                ' throws, and the Catch block reports it as an error.
                Log(dt_hoa.Rows(0)("HOA_Name").ToString)
                Log("AlbeLia® Subscription History")
                Log(" ")
                Log("Period: " & period)
                Log(" ")
                Log("--------------------------------------------------------------------------------------------")
                ' The header spans three log lines so that each column title lines up, through
                ' tabs, with the value columns written for each row.
                Log("Date" & vbTab & vbTab & "Payment" & vbTab & vbTab & vbTab & vbTab & "Payment" & vbTab & "Amount" & vbTab & "No. of Days" & vbTab & "No. of Units")
                Log("    " & vbTab & vbTab & "Reference" & vbTab & vbTab & vbTab & "Gateway" & vbTab & vbTab & "Credited")
                Log("    " & vbTab & vbTab & "Number")
                Log("--------------------------------------------------------------------------------------------")
                If dt_subhist_main.Rows.Count > 0 Then
                    For n As Integer = 0 To dt_subhist_main.Rows.Count - 1
                        ' Only rows whose Plan_ID is Paypal or GCash are written. Rows with any
                        ' other Plan_ID are skipped silently, so the report can show fewer lines
                        ' than the query returned.
                        If dt_subhist_main.Rows(n)("Plan_ID").ToString = "Paypal" Then
                            ' The Paypal line has one tab more after Payment_ID than the GCash
                            ' line. This keeps the gateway column aligned when the reference
                            ' number is shorter. The date is parsed from its string form with
                            ' CDate, and a value that cannot be parsed raises an error that the
                            ' Catch block handles.
                            Log(CDate(dt_subhist_main.Rows(n)("status_update_time").ToString).ToString("yyyy-MM-dd") & vbTab & dt_subhist_main.Rows(n)("Payment_ID").ToString & vbTab & vbTab & dt_subhist_main.Rows(n)("Plan_ID").ToString & vbTab & dt_subhist_main.Rows(n)("amount").ToString & vbTab & dt_subhist_main.Rows(n)("total_days_credited").ToString & vbTab & vbTab & dt_subhist_main.Rows(n)("package_unit_count").ToString)
                        ElseIf dt_subhist_main.Rows(n)("Plan_ID").ToString = "GCash" Then
                            Log(CDate(dt_subhist_main.Rows(n)("status_update_time").ToString).ToString("yyyy-MM-dd") & vbTab & dt_subhist_main.Rows(n)("Payment_ID").ToString & vbTab & dt_subhist_main.Rows(n)("Plan_ID").ToString & vbTab & dt_subhist_main.Rows(n)("amount").ToString & vbTab & dt_subhist_main.Rows(n)("total_days_credited").ToString & vbTab & vbTab & dt_subhist_main.Rows(n)("package_unit_count").ToString)
                        End If
                    Next
                Else
                    ' A period with no rows at all still gets the full header, followed by this
                    ' single notice.
                    Log("---No available record in this particular period.---")
                End If
            Catch ex As Exception
                Cursor = Cursors.Default
                ' The Finally block runs after this Exit Sub as well, so the connection is closed
                ' twice. Closing a connection that is already closed does nothing in ADO.NET.
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
                connection.Close()
                Exit Sub
            Finally
                dt_subhist_main.Dispose()
                dt_hoa.Dispose()
                connection.Close()
            End Try
        Else
            ' With no range option chosen, the handler only warns. The database is not touched and
            ' the log is not cleared.
            Cursor = Cursors.Default
            MsgBox("Please select a DATE RANGE FILTER.", vbExclamation, "AlbeLia®")
            Exit Sub
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Prefix-searches TableName5 for the current KB_ID by account number or by last name, using
    ''' LIKE with a trailing %. For example, typing "Sa" matches every value that starts with "Sa".
    ''' The search text is escaped with MySqlHelper before it goes into the query.
    ''' </summary>
    Private Sub Button_Search_Click(sender As Object, e As EventArgs) Handles Button_Search_All.Click
        Cursor = Cursors.WaitCursor
        Dim dt_search_rec As DataTable = New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()
            ' The outer branch only decides whether the Status='Present Owner' filter is added.
            ' The inner pairs of blocks are otherwise identical.
            If CheckBox_Include_Past_Owner.Checked = True Then
                ' The account and last-name checks are separate Ifs. With both boxes checked, both
                ' searches run in turn, and the grid is bound again after the second one. With
                ' neither box checked, no query runs and the grid keeps its current contents.
                If CheckBox_Search_All_byAccountNumber.Checked = True Then
                    LoadDB("select Unit_Number,Account_Number,Last_Name,First_Name,Status,Email_Address from " & TableName5 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number like'" & MySqlHelper.EscapeString(TextBox_Search_All.Text) & "%'", dt_search_rec, connection)
                    If dt_search_rec.Rows.Count > 0 Then
                        ' Setting DataSource to Nothing first drops the old binding, so the grid
                        ' builds its columns from the new table's select list.
                        DataGridView_Generate.DataSource = Nothing
                        DataGridView_Generate.DataSource = dt_search_rec
                        ' Columns 0 and 1 are Unit_Number and Account_Number, in the order of the
                        ' select list, and both are centered.
                        DataGridView_Generate.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        DataGridView_Generate.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Else
                        ' The cursor is reset before the message box, so the user does not see the
                        ' wait cursor while answering it. Focus then returns to the search box so
                        ' another value can be typed straight away.
                        Cursor = Cursors.Default
                        MsgBox(TextBox_Search_All.Text & " not found.", vbExclamation, "AlbeLia®")
                        TextBox_Search_All.Focus()
                    End If
                End If
                If CheckBox_Search_All_byLastName.Checked = True Then
                    LoadDB("select Unit_Number,Account_Number,Last_Name,First_Name,Status,Email_Address from " & TableName5 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Last_Name like'" & MySqlHelper.EscapeString(TextBox_Search_All.Text) & "%'", dt_search_rec, connection)
                    If dt_search_rec.Rows.Count > 0 Then
                        DataGridView_Generate.DataSource = Nothing
                        DataGridView_Generate.DataSource = dt_search_rec
                        DataGridView_Generate.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        DataGridView_Generate.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Else
                        Cursor = Cursors.Default
                        MsgBox(TextBox_Search_All.Text & " not found.", vbExclamation, "AlbeLia®")
                        TextBox_Search_All.Focus()
                    End If
                End If
            ElseIf CheckBox_Include_Past_Owner.Checked = False Then
                If CheckBox_Search_All_byAccountNumber.Checked = True Then
                    LoadDB("select Unit_Number,Account_Number,Last_Name,First_Name,Status,Email_Address from " & TableName5 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Status='Present Owner' and Account_Number like'" & MySqlHelper.EscapeString(TextBox_Search_All.Text) & "%'", dt_search_rec, connection)
                    If dt_search_rec.Rows.Count > 0 Then
                        DataGridView_Generate.DataSource = Nothing
                        DataGridView_Generate.DataSource = dt_search_rec
                        DataGridView_Generate.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        DataGridView_Generate.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Else
                        Cursor = Cursors.Default
                        MsgBox(TextBox_Search_All.Text & " not found.", vbExclamation, "AlbeLia®")
                        TextBox_Search_All.Focus()
                    End If
                End If
                If CheckBox_Search_All_byLastName.Checked = True Then
                    LoadDB("select Unit_Number,Account_Number,Last_Name,First_Name,Status,Email_Address from " & TableName5 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Status='Present Owner' and Last_Name like'" & MySqlHelper.EscapeString(TextBox_Search_All.Text) & "%'", dt_search_rec, connection)
                    If dt_search_rec.Rows.Count > 0 Then
                        DataGridView_Generate.DataSource = Nothing
                        DataGridView_Generate.DataSource = dt_search_rec
                        DataGridView_Generate.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        DataGridView_Generate.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Else
                        Cursor = Cursors.Default
                        MsgBox(TextBox_Search_All.Text & " not found.", vbExclamation, "AlbeLia®")
                        TextBox_Search_All.Focus()
                    End If
                End If
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            connection.Close()
            dt_search_rec.Dispose()
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Resets the search box and disables its button, then reloads the full owner list for the
    ''' KB_ID into the grid, ordered by Unit_Number.
    ''' </summary>
    Private Sub Button_Clear_Search_All_Click(sender As Object, e As EventArgs) Handles Button_Clear_Search_All.Click
        Cursor = Cursors.WaitCursor
        TextBox_Search_All.Clear()
        TextBox_Search_All.CharacterCasing = CharacterCasing.Normal
        ' The handler passes the prompt text to the text box's window handle through SendMessage,
        ' right after the box is cleared and its casing is set back to Normal.
        SendMessage(TextBox_Search_All.Handle, &H1501, 0, "Type here to search record")
        Button_Search_All.Enabled = False
        Dim dt_search_all As DataTable = New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()
            If CheckBox_Include_Past_Owner.Checked = True Then
                ' With past owners included, the list contains every row whose Account_Number is
                ' not null. Otherwise it is limited to Status 'Present Owner', with no null check.
                ' In this select list, Email_Address comes before Status, which is the reverse of
                ' the search handler's order.
                LoadDB("Select Unit_Number,Account_Number,Last_Name,First_Name,Email_Address,Status from " & TableName5 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number is not null order by Unit_Number", dt_search_all, connection)
                DataGridView_Generate.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                DataGridView_Generate.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                DataGridView_Generate.DataSource = dt_search_all
                ' Row 0 is frozen, so the first owner stays in view while the grid scrolls
                ' vertically. Only column 0, Unit_Number, is centered in this view.
                DataGridView_Generate.Rows(0).Frozen = True
                DataGridView_Generate.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                ' Clearing the selection removes the default highlight that binding applies to the
                ' first cell.
                DataGridView_Generate.ClearSelection()
            ElseIf CheckBox_Include_Past_Owner.Checked = False Then
                LoadDB("Select Unit_Number,Account_Number,Last_Name,First_Name,Email_Address,Status from " & TableName5 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Status='Present Owner' order by Unit_Number", dt_search_all, connection)
                DataGridView_Generate.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                DataGridView_Generate.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                DataGridView_Generate.DataSource = dt_search_all
                DataGridView_Generate.Rows(0).Frozen = True
                DataGridView_Generate.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DataGridView_Generate.ClearSelection()
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt_search_all.Dispose()
            connection.Close()
        End Try
        Cursor = Cursors.Default
    End Sub
End Class
