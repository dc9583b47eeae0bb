' Handles the tenant add and update buttons, the first load of the owner grid, a log helper, and
' the search box with its two pairs of search checkboxes. Each database action follows the same
' path: check the inputs, open the shared connection if it is closed, run SQL built from escaped
' text through ExecuteNonQuery or LoadDB, then close the connection in Finally. Log adds a line to
' TextBox_Log, the whole box is stored in TableName4, and the box is then cleared, so those three
' steps must stay in that order. After a tenant is written, the owner grid and the form fields are
' reset so that a fresh selection is needed.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports EASendMail
Imports MySql.Data.MySqlClient

Partial Public Class Unit_management
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the tenant fields and stops at the first one that fails, then updates the matching
    ''' tenant row, writes a log entry and resets the tenant panel.
    ''' </summary>
    Private Sub Button_Update_Tenant_Click(sender As Object, e As EventArgs) Handles Button_Update_Tenant.Click
        Cursor = Cursors.WaitCursor
        AcceptButton = Button_Update_Tenant
        ' Each failed check restores the cursor, shows a message, focuses the field and exits
        ' before the connection is touched. Checks run top to bottom: first name, last name,
        ' email, then mobile number.
        If TextBox_TFN.Text = String.Empty Then
            Cursor = Cursors.Default
            MsgBox("Please fill in Tenant First Name.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_TFN.Focus()
            Exit Sub
        ElseIf (TextBox_TFN.Text.Contains(Chr(34)) Or TextBox_TFN.Text.Contains("<") Or TextBox_TFN.Text.Contains(">") Or TextBox_TFN.Text.Contains(":") Or TextBox_TFN.Text.Contains("/") Or TextBox_TFN.Text.Contains("\") Or TextBox_TFN.Text.Contains("?") Or TextBox_TFN.Text.Contains("*") Or TextBox_TFN.Text.Contains("_") Or TextBox_TFN.Text.Contains(Chr(0)) Or TextBox_TFN.Text.Contains("|") Or TextBox_TFN.Text.Contains("'")) = True Then
            Cursor = Cursors.Default
            MsgBox("Special character is not allowed First Name.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_TFN.Focus()
            Exit Sub
        ElseIf TextBox_TLN.Text = String.Empty Then
            Cursor = Cursors.Default
            MsgBox("Please fill in Tenant Last Name.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_TLN.Focus()
            Exit Sub
        ElseIf (TextBox_TLN.Text.Contains(Chr(34)) Or TextBox_TLN.Text.Contains("<") Or TextBox_TLN.Text.Contains(">") Or TextBox_TLN.Text.Contains(":") Or TextBox_TLN.Text.Contains("/") Or TextBox_TLN.Text.Contains("\") Or TextBox_TLN.Text.Contains("?") Or TextBox_TLN.Text.Contains("*") Or TextBox_TLN.Text.Contains("_") Or TextBox_TLN.Text.Contains(Chr(0)) Or TextBox_TLN.Text.Contains("|") Or TextBox_TLN.Text.Contains("'")) = True Then
            Cursor = Cursors.Default
            MsgBox("Special character is not allowed in Last Name.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_TLN.Focus()
            Exit Sub
        End If
        Dim bCheck As New Regex("^([\w-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([\w-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$")
        ' The check uses the trimmed text, and the update below stores the trimmed text.
        If bCheck.IsMatch(TextBox_TEA.Text.Trim) = False Then
            Cursor = Cursors.Default
            MsgBox("Invalid Email Address.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_TEA.Focus()
            Exit Sub
        ElseIf TextBox_TMN.Text = String.Empty Then
            Cursor = Cursors.Default
            MsgBox("Please fill in Mobile Number.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_TMN.Focus()
            Exit Sub
        ElseIf Len(TextBox_TMN.Text) < 11 Then
            Cursor = Cursors.Default
            MsgBox("Mobile number must be 11 digits.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_TMN.Focus()
            Exit Sub
        ElseIf Len(TextBox_TMN.Text) > 11 Then
            Cursor = Cursors.Default
            MsgBox("Mobile number must be 11 digits only.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_TMN.Focus()
            Exit Sub
        End If
        Dim dt As New DataTable
        Dim dt_tenant As New DataTable
        Dim dt_tenant_verifier As New DataTable
        Dim dt_Owner As New DataTable
        Dim dt_Owner_verifier As New DataTable
        Dim dt_all As New DataTable
        Dim dt_all_verifier As New DataTable
        Dim dt_registered As New DataTable
        Dim dt_registered_verifier As New DataTable
        Try
            ' The connection is shared by the form, so it is opened only when closed. The Finally
            ' block closes it on every path.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            ' The row is matched by KB_ID, unit and the names held in the _Temp boxes.
            ' Every row of this unit with that old first and last name gets the new values.
            ExecuteNonQuery("update " + TableName6 + " Set First_Name='" + MySqlHelper.EscapeString(TextBox_TFN.Text) + "',Last_Name='" + MySqlHelper.EscapeString(TextBox_TLN.Text) + "',Mobile_Phone='" + MySqlHelper.EscapeString(TextBox_TMN.Text) + "',Email_Address='" + MySqlHelper.EscapeString(TextBox_TEA.Text.Trim) + "' where KB_ID='" + My.Settings.KB_ID + "' and Unit_Number='" + MySqlHelper.EscapeString(Label_Unit_Number.Text) + "' and First_Name='" + MySqlHelper.EscapeString(TextBox_TFN_Temp.Text) + "' and Last_Name='" + MySqlHelper.EscapeString(TextBox_TLN_Temp.Text) + "'", connection)
            ' Log must run before the insert, because the insert stores the whole current text of
            ' TextBox_Log. The Clear afterwards stops the same entry from being stored again next
            ' time.
            Log("Unit Number " + Label_Unit_Number.Text + " under account number " + TextBox_TAN.Text + " has updated some information.")
            ' Log_Date comes from the client clock, formatted as yyyy-MM-dd HH:mm:ss. The
            ' new-tenant start date in the add handler comes from the server's NOW() instead.
            ExecuteNonQuery("insert into " + TableName4 + " (KB_ID, Log_Date, Log) values ('" + My.Settings.KB_ID + "','" + Now.ToString("yyyy-MM-dd HH:mm:ss") + "','" + MySqlHelper.EscapeString(TextBox_Log.Text) + "')", connection)
            TextBox_Log.Clear()
            Cursor = Cursors.Default
            MsgBox("Tenant information of Unit Number " + Label_Unit_Number.Text + " has been updated successfully.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            ' The tenant list is refreshed first, then the form is cleared. Hiding the meter and
            ' vehicle fields and both tenant buttons means a unit must be chosen again before the
            ' next edit.
            view_all_tenants.PerformClick()
            Button_Clear_Click(sender, e)
            Textbox_Account_Number.Clear()
            TextBox_TAN.Clear()
            TextBox_Search_Tenant.Clear()
            Label_WMSN.Visible = False
            Label_IWMR.Visible = False
            Label_EMSN.Visible = False
            Label_IEMR.Visible = False
            Label_Vehicles.Visible = False
            Textbox_Water_Meter_Serial_Number.Visible = False
            TextBox_Initial_Water_Meter_Reading.Visible = False
            TextBox_Electricity_Meter_Serial_Number.Visible = False
            TextBox_Initial_Electricity_Meter_Reading.Visible = False
            TextBox_Vehicles.Visible = False
            Button_Add_Tenant.Visible = False
            Button_Update_Tenant.Visible = False
            GroupBox_Owner.Text = String.Empty
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message + " " + "Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
        Finally
            dt.Dispose()
            connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same checks as the update handler, then inserts a Present Tenant row that starts at
    ''' the server's current time. After that it sets Past Tenant on the older rows of the same unit
    ''' and reloads the form.
    ''' </summary>
    Private Sub Button_Add_Tenant_Click(sender As Object, e As EventArgs) Handles Button_Add_Tenant.Click
        Dim True_verifier As Boolean = True
        Cursor = Cursors.WaitCursor
        AcceptButton = Button_Add_Tenant
        ' The owner update button is hidden before any check runs, so it stays hidden even when a
        ' check fails.
        Button_Update_Owner.Visible = False
        If TextBox_TFN.Text = String.Empty Then
            Cursor = Cursors.Default
            MsgBox("Please fill in Tenant First Name.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_TFN.Focus()
            Exit Sub
        ElseIf (TextBox_TFN.Text.Contains(Chr(34)) Or TextBox_TFN.Text.Contains("<") Or TextBox_TFN.Text.Contains(">") Or TextBox_TFN.Text.Contains(":") Or TextBox_TFN.Text.Contains("/") Or TextBox_TFN.Text.Contains("\") Or TextBox_TFN.Text.Contains("?") Or TextBox_TFN.Text.Contains("*") Or TextBox_TFN.Text.Contains("_") Or TextBox_TFN.Text.Contains(Chr(0)) Or TextBox_TFN.Text.Contains("|") Or TextBox_TFN.Text.Contains("'")) = True Then
            Cursor = Cursors.Default
            MsgBox("Special character is not allowed First Name.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_TFN.Focus()
            Exit Sub
        ElseIf TextBox_TLN.Text = String.Empty Then
            Cursor = Cursors.Default
            MsgBox("Please fill in Tenant Last Name.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_TLN.Focus()
            Exit Sub
        ElseIf (TextBox_TLN.Text.Contains(Chr(34)) Or TextBox_TLN.Text.Contains("<") Or TextBox_TLN.Text.Contains(">") Or TextBox_TLN.Text.Contains(":") Or TextBox_TLN.Text.Contains("/") Or TextBox_TLN.Text.Contains("\") Or TextBox_TLN.Text.Contains("?") Or TextBox_TLN.Text.Contains("*") Or TextBox_TLN.Text.Contains("_") Or TextBox_TLN.Text.Contains(Chr(0)) Or TextBox_TLN.Text.Contains("|") Or TextBox_TLN.Text.Contains("'")) = True Then
            Cursor = Cursors.Default
            MsgBox("Special character is not allowed in Last Name.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_TLN.Focus()
            Exit Sub
        End If
        Dim bCheck As New Regex("^([\w-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([\w-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$")
        If bCheck.IsMatch(TextBox_TEA.Text.Trim) = False Then
            Cursor = Cursors.Default
            MsgBox("Invalid Email Address.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_TEA.Focus()
            Exit Sub
        ElseIf TextBox_TMN.Text = String.Empty Then
            Cursor = Cursors.Default
            MsgBox("Please fill in Mobile Number.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_TMN.Focus()
            Exit Sub
        ElseIf Len(TextBox_TMN.Text) < 11 Then
            Cursor = Cursors.Default
            MsgBox("Mobile number must be 11 digits.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_TMN.Focus()
            Exit Sub
        ElseIf Len(TextBox_TMN.Text) > 11 Then
            Cursor = Cursors.Default
            MsgBox("Mobile number must be 11 digits only.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_TMN.Focus()
            Exit Sub
        End If
        Dim dt_Owner_mark As New DataTable
        Dim dt As New DataTable
        Dim dtdate As New DataTable
        Dim dt_temp As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' Tenant_Date_Started is set by NOW() on the server, so the new row normally holds the
            ' latest start time for the unit. The MAX query below then returns that time.
            ExecuteNonQuery("insert into " + TableName6 + "(KB_ID,Unit_Number,Tenant_Account_Number,First_Name,Last_Name,Email_Address,Mobile_Phone,Status,Tenant_Date_Started,New_Tenant_Fee) values ('" + My.Settings.KB_ID + "','" + MySqlHelper.EscapeString(Label_Unit_Number.Text) + "','" + MySqlHelper.EscapeString(TextBox_TAN.Text) + "','" + MySqlHelper.EscapeString(TextBox_TFN.Text) + "','" + MySqlHelper.EscapeString(TextBox_TLN.Text) + "','" + MySqlHelper.EscapeString(TextBox_TEA.Text.Trim) + "','" + MySqlHelper.EscapeString(TextBox_TMN.Text) + "','Present Tenant',NOW(),'Not Yet Billed')", connection)

            Log("Unit Number " + Label_Unit_Number.Text + " has a new tenant under Tenant Account Number " + TextBox_TAN.Text)
            ExecuteNonQuery("insert into " + TableName4 + " (KB_ID,Log_Date,Log) values ('" + My.Settings.KB_ID + "','" + Now.ToString("yyyy-MM-dd HH:mm:ss") + "','" + MySqlHelper.EscapeString(TextBox_Log.Text) + "')", connection)
            TextBox_Log.Clear()
            MsgBox("Tenant information of Unit Number " + Label_Unit_Number.Text + " has been updated successfully.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            GroupBox_Tenant.Visible = False
            ' The unit number is queried exactly as the insert above stored it.
            LoadDB("select * from " + TableName6 + " where KB_ID='" + My.Settings.KB_ID + "' and Unit_Number='" + MySqlHelper.EscapeString(Label_Unit_Number.Text) + "'", dt_temp, connection)
            ' Same filter as the dt_temp query. The loop below counts rows with dt_temp but reads
            ' dtdate at the same index, and this relies on both results having the same number of
            ' rows.
            LoadDB("select Tenant_Date_Started as tenant_date,Unit_Number,Tenant_Account_Number,Status,First_Name,Last_Name from " + TableName6 + " where KB_ID='" + My.Settings.KB_ID + "' and Unit_Number='" + MySqlHelper.EscapeString(Label_Unit_Number.Text) + "'", dtdate, connection)
            ' Returns one row holding the unit's latest start time. MAX skips NULL start dates.
            LoadDB("select MAX(Tenant_Date_Started) as latest_tenant_date_started from " + TableName6 + " where KB_ID='" + My.Settings.KB_ID + "' and Unit_Number='" + MySqlHelper.EscapeString(Label_Unit_Number.Text) + "'", dt, connection)
            ' For each row of the unit, a NULL start date removes the unit's rows that have no
            ' account number. An earlier start date marks that tenant's rows as Past Tenant.
            ' Example: Ann started at T1 and the new tenant at T2 > T1, so Ann's row becomes Past
            ' Tenant, and the new row equals the maximum and is left as it is.
            For t_row As Integer = 0 To dt_temp.Rows.Count - 1 Step +1
                Select Case IsDBNull(dtdate.Rows(t_row).Item("tenant_date"))
                    Case True = True
                        ' This runs once for each NULL-date row, but every run after the first
                        ' finds nothing left to delete.
                        ExecuteNonQuery("delete from " + TableName6 + " where KB_ID='" + My.Settings.KB_ID + "' and Unit_Number='" + MySqlHelper.EscapeString(Label_Unit_Number.Text) + "' and Tenant_Account_Number is null", connection)
                    Case Else
                        ' The comparison is strict, so any row whose start time equals the latest
                        ' one, including a second tenant added in the same second, keeps its
                        ' status.
                        If CDate(dtdate.Rows(t_row).Item("tenant_date")) < CDate(dt.Rows(0).Item("latest_tenant_date_started")) Then
                            ' Matched by names within the unit, limited to rows started before the
                            ' latest start date, so the new row keeps its present status.
                            ExecuteNonQuery("update " + TableName6 + " set Status='Past Tenant' where KB_ID='" + My.Settings.KB_ID + "' and Unit_Number='" + MySqlHelper.EscapeString(Label_Unit_Number.Text) + "' and First_Name='" & MySqlHelper.EscapeString(Convert.ToString(dtdate.Rows(t_row).Item("First_Name"))) & "'and Last_Name='" & MySqlHelper.EscapeString(Convert.ToString(dtdate.Rows(t_row).Item("Last_Name"))) & "' and Tenant_Date_Started<'" & CDate(dt.Rows(0).Item("latest_tenant_date_started")).ToString("yyyy-MM-dd HH:mm:ss") & "'", connection)
                        End If
                End Select

            Next
            ' Calls the Load handler directly to rebuild the owner grid, then clears the fields
            ' and applies the default view. Each of these runs after the Finally of the block
            ' above has closed the connection.
            Unit_management_Load(sender, e)
            Button_Clear_Click(sender, e)
            Textbox_Account_Number.Clear()
            TextBox_TAN.Clear()
            Formload_default_view()
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message + " " + "Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt.Dispose()
            dtdate.Dispose()
            dt_temp.Dispose()
            connection.Close()
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sets a fixed layout with pixel positions, stacks three right-hand group boxes in the same
    ''' place with two of them hidden, and fills DataGridView_All with the account's owners.
    ''' </summary>
    Private Sub Unit_management_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Cursor = Cursors.WaitCursor
        Size = New Size(1080, 700)
        Label_Back.Location = New System.Drawing.Point(1000, 2)
        GroupBox_Owner.Location = New System.Drawing.Point(15, 31)
        GroupBox_Owner.Size = New System.Drawing.Size(320, 430)
        ' The tenant box starts right under the owner box: Y = 31 + 430 = 461.
        GroupBox_Tenant.Location = New System.Drawing.Point(15, GroupBox_Owner.Location.Y + GroupBox_Owner.Height)
        GroupBox_Tenant.Size = New System.Drawing.Size(320, 165)
        ' X = 15 + 320 + 5 = 340. Y sits 5 pixels below Label_Back, which is at Y = 2. The two
        ' hidden boxes below get the same place and size, so only the visible one shows.
        GroupBox_All.Location = New System.Drawing.Point(GroupBox_Owner.Location.X + GroupBox_Owner.Width + 5, Label_Back.Location.Y + Label_Back.Height + 5)
        GroupBox_All.Size = New System.Drawing.Size(705, 620)
        GroupBox_All_Owner.Visible = False
        GroupBox_All_Tenant.Visible = False
        GroupBox_All_Owner.Location = New System.Drawing.Point(GroupBox_Owner.Location.X + GroupBox_Owner.Width + 5, Label_Back.Location.Y + Label_Back.Height + 5)
        GroupBox_All_Owner.Size = New System.Drawing.Size(705, 620)
        GroupBox_All_Tenant.Location = New System.Drawing.Point(GroupBox_Owner.Location.X + GroupBox_Owner.Width + 5, Label_Back.Location.Y + Label_Back.Height + 5)
        GroupBox_All_Tenant.Size = New System.Drawing.Size(705, 620)
        Button_Search_All.Enabled = False
        TextBox_Search_All.CharacterCasing() = CharacterCasing.Normal
        ' &H1501 is the Win32 edit-control message that sets cue banner text, the grey hint shown
        ' while the box is empty.
        SendMessage(TextBox_Search_All.Handle, &H1501, 0, "Type here to search record")
        Dim dt_all As New DataTable
        Dim dt_all_verifier As New DataTable
        Try
            ' This handler also runs after a tenant is added, when the search box may still hold
            ' text. In that case typing stays upper case, and an empty box gets its hint back.
            If TextBox_Search_All.Text = Nothing Then
                TextBox_Search_All.CharacterCasing = CharacterCasing.Normal
                SendMessage(TextBox_Search_All.Handle, &H1501, 0, "Type here to search record")
            Else
                TextBox_Search_All.CharacterCasing = CharacterCasing.Upper
            End If
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            Hide_show_label_textbox_bill()
            ' AND binds tighter than OR, so this reads as (this KB_ID and no status) or (this
            ' KB_ID and Present Owner). KB_ID is repeated in both halves to keep other accounts'
            ' rows out.
            LoadDB("Select Unit_Number,Account_Number,First_Name,Last_Name,Mobile_Phone,Email_Address,Unit_Location from " + TableName5 + " where KB_ID='" + My.Settings.KB_ID + "' and Status is null or KB_ID='" + My.Settings.KB_ID + "' and Status='Present Owner' order by Unit_Number", dt_all, connection)
            DataGridView_All.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            DataGridView_All.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
            DataGridView_All.DataSource = dt_all
            ' Freezing row 0 keeps the first owner in view while the grid scrolls.
            DataGridView_All.Rows(0).Frozen = True
            DataGridView_All.Columns(0).DefaultCellStyle.Alignment() = DataGridViewContentAlignment.MiddleCenter
            DataGridView_All.ClearSelection()
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message + " " + "Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt_all.Dispose()
            dt_all_verifier.Dispose()
            connection.Close()
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Can be called from any thread. Off the UI thread it calls itself again through Invoke with a
    ''' dLogger delegate, so the TextBox is only touched on its own thread.
    ''' </summary>
    Private Sub Log(str As String)
        If TextBox_Log.InvokeRequired Then
            Dim d As New dLogger(AddressOf Log)
            TextBox_Log.Invoke(d, New Object() {str})
        Else
            ' Each entry ends with CRLF, so the stored log is one line per entry.
            TextBox_Log.AppendText(str + vbCrLf)
            ' The caret moves to the end of the text, and ScrollToCaret brings the newest line
            ' into view.
            TextBox_Log.Select(TextBox_Log.TextLength - 1, 0)
            TextBox_Log.ScrollToCaret()
        End If
    End Sub
    ''' <summary>
    ''' The two "All" search checkboxes are kept mutually exclusive with exactly one checked:
    ''' checking one clears the other, and clearing one checks the other. Setting the partner raises
    ''' its own handler, which sets this box to the value it already has. WinForms raises no event
    ''' for an unchanged value, so the back-and-forth stops there.
    ''' </summary>
    Private Sub CheckBox_Search_All_byLastName_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Search_All_byLastName.CheckedChanged
        If CheckBox_Search_All_byLastName.Checked = True Then
            CheckBox_Search_All_byAccountNumber.Checked = False
        End If
        If CheckBox_Search_All_byLastName.Checked = False Then
            CheckBox_Search_All_byAccountNumber.Checked = True
        End If
    End Sub

    Private Sub CheckBox_Search_All_byAccountNumber_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Search_All_byAccountNumber.CheckedChanged
        If CheckBox_Search_All_byAccountNumber.Checked = True Then
            CheckBox_Search_All_byLastName.Checked = False
        End If
        If CheckBox_Search_All_byAccountNumber.Checked = False Then
            CheckBox_Search_All_byLastName.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Same pairing rule as the "All" pair, applied to the owner search checkboxes.
    ''' </summary>
    Private Sub CheckBox_Search_Owner_byLastName_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Search_Owner_byLastname.CheckedChanged
        If CheckBox_Search_Owner_byLastname.Checked = True Then
            CheckBox_Search_Owner_byAccountNumber.Checked = False
        End If
        If CheckBox_Search_Owner_byLastname.Checked = False Then
            CheckBox_Search_Owner_byAccountNumber.Checked = True
        End If
    End Sub

    Private Sub CheckBox_Search_Owner_byAccountNumber_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Search_Owner_byAccountNumber.CheckedChanged
        If CheckBox_Search_Owner_byAccountNumber.Checked = True Then
            CheckBox_Search_Owner_byLastname.Checked = False
        End If
        If CheckBox_Search_Owner_byAccountNumber.Checked = False Then
            CheckBox_Search_Owner_byLastname.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' The search button is enabled only while the box has text. Once text is present, casing
    ''' switches to Upper so that the rest of the typing is upper case.
    ''' </summary>
    Private Sub TextBox_Search_All_TextChanged(sender As Object, e As EventArgs) Handles TextBox_Search_All.TextChanged
        If TextBox_Search_All.Text = String.Empty Or TextBox_Search_All.Text = Nothing Then
            Button_Search_All.Enabled = False
        Else
            TextBox_Search_All.CharacterCasing() = CharacterCasing.Upper
            Button_Search_All.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Searches owners by account number or by last name, depending on which checkbox is checked. A
    ''' hit replaces the grid and clears the selected-unit fields. A miss shows a message and leaves
    ''' the grid as it was.
    ''' </summary>
    Private Sub Button_Search_Click(sender As Object, e As EventArgs) Handles Button_Search_All.Click
        Cursor = Cursors.WaitCursor
        Dim dt As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            If CheckBox_Search_All_byAccountNumber.Checked = True Then
                ' LIKE 'text%' matches a prefix, so "A1" finds "A100" and "A12". Unlike the load
                ' query, only Present Owner rows are searched, not rows with no status.
                LoadDB("Select Unit_Number,Account_Number,First_Name,Last_Name,Mobile_Phone,Email_Address,Unit_Location from " + TableName5 + " where KB_ID='" + My.Settings.KB_ID + "' and Status='Present Owner' and Account_Number Like'" + MySqlHelper.EscapeString(TextBox_Search_All.Text) + "%'", dt, connection)
                If dt.Rows.Count > 0 Then
                    ' Setting DataSource to Nothing first makes the grid rebuild its columns from
                    ' the new table.
                    DataGridView_All.DataSource = Nothing
                    DataGridView_All.DataSource = dt
                    DataGridView_All.Columns(0).DefaultCellStyle.Alignment() = DataGridViewContentAlignment.MiddleCenter
                    ' Clears the fields tied to the previous selection so that no unit stays
                    ' chosen after the grid changes.
                    Button_Clear_Click(sender, e)
                    Textbox_Account_Number.Clear()
                    TextBox_TAN.Clear()
                    Label_Unit_Number.Text = String.Empty
                Else
                    Cursor = Cursors.Default
                    MsgBox(TextBox_Search_All.Text + " not found.", MsgBoxStyle.Exclamation, "AlbeLia®")
                    TextBox_Search_All.Focus()
                End If
            End If
            ' Both Ifs are tested, but the checkbox handlers keep exactly one box checked, so only
            ' one search runs. It fills the same dt as the account search would.
            If CheckBox_Search_All_byLastName.Checked = True Then
                LoadDB("select Unit_Number,Account_Number,First_Name,Last_Name,Mobile_Phone,Email_Address,Unit_Location from " + TableName5 + " where KB_ID='" + My.Settings.KB_ID + "' and Status='Present Owner' and Last_Name like'" + MySqlHelper.EscapeString(TextBox_Search_All.Text) + "%'", dt, connection)
                If dt.Rows.Count > 0 Then
                    DataGridView_All.DataSource = Nothing
                    DataGridView_All.DataSource = dt
                    DataGridView_All.Columns(0).DefaultCellStyle.Alignment() = DataGridViewContentAlignment.MiddleCenter
                    Button_Clear_Click(sender, e)
                    Textbox_Account_Number.Clear()
                    TextBox_TAN.Clear()
                    Label_Unit_Number.Text = String.Empty
                Else
                    Cursor = Cursors.Default
                    MsgBox(TextBox_Search_All.Text + " not found.", MsgBoxStyle.Exclamation, "AlbeLia®")
                    TextBox_Search_All.Focus()
                End If
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message + " " + "Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            connection.Close()
            dt.Dispose()
        End Try
        Cursor = Cursors.Default
    End Sub

End Class
