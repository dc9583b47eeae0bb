' Builds two plain-text reports in the form's log box from MySQL data, each started by its own
' button. The meter report lists every present-owner account for the configured KB_ID and looks up
' each account's previous electricity reading with a separate query. The tenant report walks the
' ticked grid rows and prints the tenant records of each unit. Both handlers open the shared
' connection if it is closed, take the association name from the first row of TableName2, and
' close the connection in Finally on every exit. Every text value placed inside a query literal
' passes through Escape_Sql_Text first.
Imports MySql.Data.MySqlClient
Partial Public Class Generate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes a value usable inside a single-quoted SQL literal: Nothing becomes an empty string,
    ''' then MySqlHelper.EscapeString escapes quotes and backslashes.
    ''' </summary>
    Private Function Escape_Sql_Text(Value As String) As String
        Return MySqlHelper.EscapeString(If(Value, ""))
    End Function

    ''' <summary>
    ''' Writes one tab-separated line per present owner, giving the unit number, previous reading,
    ''' meter serial, name and location, under a heading with the association name and the current
    ''' time.
    ''' </summary>
    Private Sub Button_PEMR_Click(sender As Object, e As EventArgs) Handles Button_Generate_Previous_Electricity_Meter_Reading.Click
        Me.Cursor = Cursors.WaitCursor

        ' Unticks every grid row, so ticks left over from the tenant report are cleared. Column 0
        ' must be a check-box cell, or the cast throws.
        For Each row As DataGridViewRow In DataGridView_Generate.Rows
            CType(row.Cells(0), DataGridViewCheckBoxCell).Value = False
        Next

        Me.Text = "Generate (AlbeLia®) - Previous Electricity Meter Reading"
        TextBox_To_Notepad.Text = "Previous Electricity Meter Reading"
        Button_Export_To_Notepad.Visible = True

        Email_BS_hide()
        Email_memo_hide()

        ' All period options are cleared, and none of the queries below reads them.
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

        Dim TenantDB As New DataTable
        Dim PreviousElectricityDB As New DataTable
        Dim DatapersonalDB As New DataTable
        Dim TextBox_Account_Number_Value As String


        TextBox_Log.Clear()

        Try
            ' Opens only when closed, so an already open connection is reused. Finally closes it
            ' either way.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' Only rows that have an account number and the status 'Present Owner' are listed, in
            ' Unit_Number order.
            LoadDB("Select * from " & TableName5 & " where KB_ID='" & Escape_Sql_Text(My.Settings.KB_ID) & "' and Account_Number Is Not null And Status='Present Owner' order by Unit_Number", TenantDB, connection)
            If TenantDB.Rows.Count > 0 Then ' not zero
                LoadDB("Select * from " & TableName2 & " where KB_ID='" & Escape_Sql_Text(My.Settings.KB_ID) & "'", DatapersonalDB, connection)
                ' The association name comes from the first row. If TableName2 has no row for this
                ' KB_ID, Rows(0) throws and the Catch shows the message box.
                Log(DatapersonalDB.Rows(0).Item("HOA_Name").ToString())
                Log("Previous Electricity Meter Reading")
                Log(" ")
                Log("As of " & Date.Now().ToString())
                Log(" ")
                Log("Unit  " & vbTab & "Previous Electricity" & vbTab & "Electricity Meter" & vbTab & "Name" & vbTab & vbTab & vbTab & "Unit Location")
                Log("Number" & vbTab & "Meter Reading       " & vbTab & "Serial No.")
                Log("-----------------------------------------------------------------")

                For x As Integer = 0 To TenantDB.Rows.Count - 1 Step 1
                    ' The account number is carried through TextBox_Account_Number, so after the
                    ' loop that box holds the last owner's account number.
                    TextBox_Account_Number.Text = TenantDB.Rows(x).Item("Account_Number").ToString()
                    LoadDB("select * from " & TableName1 & " where KB_ID='" & Escape_Sql_Text(My.Settings.KB_ID) & "' and Account_Number='" & Escape_Sql_Text(TextBox_Account_Number.Text) & "'", PreviousElectricityDB, connection)
                    ' Only the first matching row is read. An account with no row gets a bare
                    ' "---no available record---" line without its unit number. A row whose
                    ' reading is DBNull still prints the unit, with "no record" in the reading
                    ' column.
                    If PreviousElectricityDB.Rows.Count > 0 Then ' not zero
                        If IsDBNull(PreviousElectricityDB.Rows(0).Item("Electricity_Previous_Meter_Reading")) = True Then
                            TextBox_Account_Number_Value = "no record"
                        Else
                            TextBox_Account_Number_Value = PreviousElectricityDB.Rows(0).Item("Electricity_Previous_Meter_Reading").ToString()
                        End If
                        Log(TenantDB.Rows(x).Item("Unit_Number").ToString() & vbTab & TextBox_Account_Number_Value.ToString & vbTab & vbTab & TenantDB.Rows(x).Item("Electricity_Meter_Serial_Number").ToString & vbTab & vbTab & TenantDB.Rows(x).Item("Last_Name").ToString & ", " & TenantDB.Rows(x).Item("First_Name").ToString & vbTab & TenantDB.Rows(x).Item("Unit_Location").ToString)
                    Else
                        Log("---no available record---")
                    End If
                    ' Clear empties the rows but keeps the columns, so the same table can be
                    ' reused for the next account's query.
                    PreviousElectricityDB.Clear()
                Next
            Else ' zero
                ' With zero owners, the heading is still printed, followed by a single no-record
                ' line.
                LoadDB("Select * from " & TableName2 & " where KB_ID='" & Escape_Sql_Text(My.Settings.KB_ID) & "'", DatapersonalDB, connection)
                Log(DatapersonalDB.Rows(0).Item("HOA_Name").ToString())
                Log("Previous Electricity Meter Reading")
                Log(" ")
                Log("As of " & Date.Now().ToString())
                Log(" ")
                Log("Unit  " & vbTab & "Previous Electricity" & vbTab & "Electricity Meter" & vbTab & "Unit Location")
                Log("Number" & vbTab & "Meter Reading       " & vbTab & "Serial No.")
                Log("-----------------------------------------------------------------")
                Log("---no available record---")
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            TenantDB.Dispose()
            PreviousElectricityDB.Dispose()
            DatapersonalDB.Dispose()
            connection.Close()
        End Try

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Prints a profile block for each tenant of each ticked unit, in grid order. If no row is
    ''' ticked, the log is cleared and a prompt is shown instead.
    ''' </summary>
    Private Sub Button_Generate_Tenant_Click(sender As Object, e As EventArgs) Handles Button_Generate_Tenant.Click
        Me.Cursor = Cursors.WaitCursor
        Me.Text = "Generate (AlbeLia®) - Tenant Profile"
        TextBox_To_Notepad.Text = "Tenant Profile"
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

        Dim Tenant_DB As New DataTable
        Dim DatapersonalDB As New DataTable
        ' Loop_Unit_Number counts every grid row, and Loop_Unit_Number_Selected counts the rows
        ' that are not ticked. Comparing the two at the end detects an empty selection.
        Dim Loop_Unit_Number As Integer
        Dim Loop_Unit_Number_Selected As Integer
        Dim Value_Unit_Number As String

        TextBox_Log.Clear()

        ' The temp box holds the unit reported last. Clearing it ensures the first ticked unit is
        ' never treated as a repeat.
        TextBox_Unit_Number_Temp.Clear()

        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            LoadDB("Select * from " & TableName2 & " where KB_ID='" & Escape_Sql_Text(My.Settings.KB_ID) & "'", DatapersonalDB, connection)
            Log(DatapersonalDB.Rows(0).Item("HOA_Name").ToString())
            Log("Tenant Profile")
            Log(" ")
            Log("As of " & Date.Now().ToString())

            For Each Row As DataGridViewRow In DataGridView_Generate.Rows
                If Row.Cells("Selected").Value = True Then
                    Value_Unit_Number = Row.Cells("Unit_Number").Value

                    ' A unit equal to the one just processed is skipped, so only consecutive
                    ' duplicates are merged. For example, ticked units A, A, B, A print A, B, A.
                    If Value_Unit_Number <> TextBox_Unit_Number_Temp.Text Then
                        TextBox_Unit_Number_Temp.Text = Value_Unit_Number

                        ' Rows without a Tenant_Account_Number are excluded. Each remaining row
                        ' becomes its own block, so a unit with two tenant rows prints two blocks.
                        LoadDB("select * from " & TableName6 & " where KB_ID='" & Escape_Sql_Text(My.Settings.KB_ID) & "' and Unit_Number='" & Escape_Sql_Text(Value_Unit_Number) & "' and Tenant_Account_Number is not null", Tenant_DB, connection)
                        If Tenant_DB.Rows.Count > 0 Then ' not zero
                            For x As Integer = 0 To Tenant_DB.Rows.Count - 1 Step 1
                                Log("-----------------------------------------------------------------")
                                Log("Unit Number:" & vbTab & vbTab & Tenant_DB.Rows(x).Item("Unit_Number").ToString())
                                Log("Tenant Name:" & vbTab & vbTab & Tenant_DB.Rows(x).Item("Last_Name").ToString() & ", " & Tenant_DB.Rows(x).Item("First_Name").ToString())
                                Log("Tenant Account Number:" & vbTab & Tenant_DB.Rows(x).Item("Tenant_Account_Number").ToString())
                                Log("Tenant Since:" & vbTab & vbTab & Tenant_DB.Rows(x).Item("Tenant_Date_Started").ToString())
                                Log("Status:" & vbTab & vbTab & vbTab & Tenant_DB.Rows(x).Item("Status").ToString())
                                Log("Mobile Number:" & vbTab & vbTab & Tenant_DB.Rows(x).Item("Mobile_Phone").ToString())
                                Log("Email Address:" & vbTab & vbTab & Tenant_DB.Rows(x).Item("Email_Address").ToString())
                                Log("-----------------------------------------------------------------")
                                Log(" ")
                            Next
                        Else ' zero
                            Log("-----------------------------------------------------------------")
                            Log("Unit No. " & Value_Unit_Number & " has no tenant record.")
                            Log("-----------------------------------------------------------------")
                            Log(" ")
                        End If
                    End If
                Else
                    ' Rows that are not ticked are only counted and produce no output.
                    Loop_Unit_Number_Selected = Loop_Unit_Number_Selected + 1
                End If
                Loop_Unit_Number = Loop_Unit_Number + 1
                ' Reset drops both rows and columns on every pass, including skipped and unticked
                ' rows, so each unit's query starts from an empty table.
                Tenant_DB.Reset()
            Next

            ' Equal counts mean no row was ticked. For a grid of 5 rows with none ticked, both
            ' counters reach 5. An empty grid gives 0 and 0 and also shows the prompt, after the
            ' header lines written above are cleared.
            If Loop_Unit_Number = Loop_Unit_Number_Selected Then
                TextBox_Log.Clear()
                Me.Cursor = Cursors.Default
                MsgBox("Select an account by ticking the corresponding checkbox in SELECTED column of the datagridview.", MsgBoxStyle.Information, "AlbeLia®")
            End If

        Catch ex As Exception
            ' The cursor is restored before the message box, because Exit Sub bypasses the reset
            ' at the end. Finally still releases the tables and the connection.
            Cursor = Cursors.Default
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            Tenant_DB.Dispose()
            DatapersonalDB.Dispose()
            connection.Close()
        End Try

        Me.Cursor = Cursors.Default
    End Sub

End Class
