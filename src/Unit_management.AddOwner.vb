' Adds a new owner to a unit once the form passes its checks. The handler checks the fields in
' order and stops at the first failure, showing a message and focusing that field. It then reads
' the association's settings row to decide which combo boxes are required. After that it inserts
' the owner row and a starting-readings row, writes a log row, deletes placeholder rows for the
' unit, marks earlier owners as past and inactive, and resets the form. Both Try blocks share the
' form-level connection: each one opens it if it is closed, and its Finally closes it again.
Imports MySql.Data.MySqlClient
Imports System.Text.RegularExpressions

Partial Public Class Unit_management
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole add-owner flow in one pass. Each check exits early, so a field is only
    ''' checked once every field above it has passed. The database is read only after all the
    ''' text-box checks succeed.
    ''' </summary>
    Private Sub Button_Add_Owner_Click(sender As Object, e As EventArgs) Handles Button_Add_Owner.Click
        ' The wait cursor stays on until an exit path resets it, so every early exit below first
        ' sets Cursor back to Default.
        Cursor = Cursors.WaitCursor

        'Check entries first
        Dim dt As New DataTable
        ' The check is against String.Empty only, so a name made of spaces passes here.
        If Textbox_First_Name.Text = String.Empty Then
            Cursor = Cursors.Default
            MsgBox("Please fill in First Name.", vbInformation, title:="AlbeLia®")
            Textbox_First_Name.Focus()
            Exit Sub
        End If
        ' The same twelve-character blacklist is used for the last name, unit location and both
        ' meter serial numbers. It covers both quote marks, backslash, underscore and the null
        ' character. Or evaluates every Contains call rather than stopping at the first match.
        If Textbox_First_Name.Text.Contains(ControlChars.Quote) Or Textbox_First_Name.Text.Contains("<") Or Textbox_First_Name.Text.Contains(">") Or Textbox_First_Name.Text.Contains(":") Or Textbox_First_Name.Text.Contains("/") Or Textbox_First_Name.Text.Contains("\") Or Textbox_First_Name.Text.Contains("?") Or Textbox_First_Name.Text.Contains("*") Or Textbox_First_Name.Text.Contains("_") Or Textbox_First_Name.Text.Contains(ControlChars.NullChar) Or Textbox_First_Name.Text.Contains("|") Or Textbox_First_Name.Text.Contains("'") Then
            Cursor = Cursors.Default
            MsgBox("Special character is not allowed in First Name.", vbInformation, title:="AlbeLia®")
            Textbox_First_Name.Focus()
            Exit Sub
        End If

        ' Last name gets the same empty check and blacklist as the first name.
        If Textbox_Last_Name.Text = String.Empty Then
            Cursor = Cursors.Default
            MsgBox("Please fill in Last Name.", vbInformation, title:="AlbeLia®")
            Textbox_Last_Name.Focus()
            Exit Sub
        End If
        If Textbox_Last_Name.Text.Contains(ControlChars.Quote) Or Textbox_Last_Name.Text.Contains("<") Or Textbox_Last_Name.Text.Contains(">") Or Textbox_Last_Name.Text.Contains(":") Or Textbox_Last_Name.Text.Contains("/") Or Textbox_Last_Name.Text.Contains("\") Or Textbox_Last_Name.Text.Contains("?") Or Textbox_Last_Name.Text.Contains("*") Or Textbox_Last_Name.Text.Contains("_") Or Textbox_Last_Name.Text.Contains(ControlChars.NullChar) Or Textbox_Last_Name.Text.Contains("|") Or Textbox_Last_Name.Text.Contains("'") Then
            Cursor = Cursors.Default
            MsgBox("Special character is not allowed in Last Name.", vbInformation, title:="AlbeLia®")
            Textbox_Last_Name.Focus()
            Exit Sub
        End If

        Dim Exp As New Regex("^([\w-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([\w-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$")
        ' The text is trimmed before matching, and the trimmed value is also what gets stored in
        ' Email_Address.
        If Exp.IsMatch(Textbox_Email.Text.Trim) = False Then
            Cursor = Cursors.Default
            MsgBox("Invalid Email Address.", vbInformation, title:="AlbeLia®")
            Textbox_Email.Focus()
            Exit Sub
        End If

        ' An empty mobile field gets its own message before the length checks run.
        If Textbox_Mobile.Text = String.Empty Then
            Cursor = Cursors.Default
            MsgBox("Please fill in Mobile Number.", vbInformation, title:="AlbeLia®")
            Textbox_Mobile.Focus()
            Exit Sub
        End If

        ' Len counts characters, not digits, so these two checks only require exactly 11
        ' characters of any kind.
        If Len(Textbox_Mobile.Text) < 11 Then
            Cursor = Cursors.Default
            MsgBox("Mobile number must be 11 digits.", vbInformation, title:="AlbeLia®")
            Textbox_Mobile.Focus()
            Exit Sub
        End If

        ' Together with the check above, this pins the length to exactly 11. For example, a
        ' 10-character entry fails here with the first message and a 12-character entry with the
        ' second.
        If Len(Textbox_Mobile.Text) > 11 Then
            Cursor = Cursors.Default
            MsgBox("Mobile number must be 11 digits only.", vbInformation, title:="AlbeLia®")
            Textbox_Mobile.Focus()
            Exit Sub
        End If

        ' OrElse skips IsNumeric when the box is empty. An entry like 12.5 passes both this check
        ' and the zero check that follows.
        If TextBox_Area.Text = String.Empty OrElse Not IsNumeric(TextBox_Area.Text) Then
            Cursor = Cursors.Default
            MsgBox("Please fill in Unit Area in square meter.", vbInformation, title:="AlbeLia®")
            TextBox_Area.Focus()
            Exit Sub
        End If

        ' Only an exact zero is rejected. The check above lets only numbers reach CDec, which sits
        ' outside any Try.
        If CDec(TextBox_Area.Text) = 0 Then
            Cursor = Cursors.Default
            MsgBox("Unit area should not be zero.", vbInformation, title:="AlbeLia®")
            TextBox_Area.Focus()
            Exit Sub
        End If

        ' Unit location must be present and must avoid the same blacklist used for the names.
        If TextBox_Unit_Location.Text = String.Empty Then
            Cursor = Cursors.Default
            MsgBox("Please fill in Unit Location.", vbInformation, title:="AlbeLia®")
            TextBox_Unit_Location.Focus()
            Exit Sub
        End If

        If TextBox_Unit_Location.Text.Contains(ControlChars.Quote) Or TextBox_Unit_Location.Text.Contains("<") Or TextBox_Unit_Location.Text.Contains(">") Or TextBox_Unit_Location.Text.Contains(":") Or TextBox_Unit_Location.Text.Contains("/") Or TextBox_Unit_Location.Text.Contains("\") Or TextBox_Unit_Location.Text.Contains("?") Or TextBox_Unit_Location.Text.Contains("*") Or TextBox_Unit_Location.Text.Contains("_") Or TextBox_Unit_Location.Text.Contains(ControlChars.NullChar) Or TextBox_Unit_Location.Text.Contains("|") Or TextBox_Unit_Location.Text.Contains("'") Then
            Cursor = Cursors.Default
            MsgBox("Special character is not allowed in Unit Location.", vbInformation, title:="AlbeLia®")
            TextBox_Unit_Location.Focus()
            Exit Sub
        End If

        ' The water meter serial number is checked the same way as the unit location.
        If Textbox_Water_Meter_Serial_Number.Text = String.Empty Then
            Cursor = Cursors.Default
            MsgBox("Please fill in Water Meter Serial Number.", vbInformation, title:="AlbeLia®")
            Textbox_Water_Meter_Serial_Number.Focus()
            Exit Sub
        End If

        If Textbox_Water_Meter_Serial_Number.Text.Contains(ControlChars.Quote) Or Textbox_Water_Meter_Serial_Number.Text.Contains("<") Or Textbox_Water_Meter_Serial_Number.Text.Contains(">") Or Textbox_Water_Meter_Serial_Number.Text.Contains(":") Or Textbox_Water_Meter_Serial_Number.Text.Contains("/") Or Textbox_Water_Meter_Serial_Number.Text.Contains("\") Or Textbox_Water_Meter_Serial_Number.Text.Contains("?") Or Textbox_Water_Meter_Serial_Number.Text.Contains("*") Or Textbox_Water_Meter_Serial_Number.Text.Contains("_") Or Textbox_Water_Meter_Serial_Number.Text.Contains(ControlChars.NullChar) Or Textbox_Water_Meter_Serial_Number.Text.Contains("|") Or Textbox_Water_Meter_Serial_Number.Text.Contains("'") Then
            Cursor = Cursors.Default
            MsgBox("Special character is not allowed in Water Meter Serial Number.", vbInformation, title:="AlbeLia®")
            Textbox_Water_Meter_Serial_Number.Focus()
            Exit Sub
        End If

        ' Initial readings are only checked for being empty; they are neither tested as numbers
        ' nor screened by the blacklist. They are escaped when inserted.
        If TextBox_Initial_Water_Meter_Reading.Text = String.Empty Then
            Cursor = Cursors.Default
            MsgBox("Please fill in Initial Water Meter Reading.", vbInformation, title:="AlbeLia®")
            TextBox_Initial_Water_Meter_Reading.Focus()
            Exit Sub
        End If

        ' The electricity meter serial number gets the same empty check and blacklist as the water
        ' meter serial number.
        If TextBox_Electricity_Meter_Serial_Number.Text = String.Empty Then
            Cursor = Cursors.Default
            MsgBox("Please fill in Electricity Meter Serial Number.", vbInformation, title:="AlbeLia®")
            TextBox_Electricity_Meter_Serial_Number.Focus()
            Exit Sub
        End If

        If TextBox_Electricity_Meter_Serial_Number.Text.Contains(ControlChars.Quote) Or TextBox_Electricity_Meter_Serial_Number.Text.Contains("<") Or TextBox_Electricity_Meter_Serial_Number.Text.Contains(">") Or TextBox_Electricity_Meter_Serial_Number.Text.Contains(":") Or TextBox_Electricity_Meter_Serial_Number.Text.Contains("/") Or TextBox_Electricity_Meter_Serial_Number.Text.Contains("\") Or TextBox_Electricity_Meter_Serial_Number.Text.Contains("?") Or TextBox_Electricity_Meter_Serial_Number.Text.Contains("*") Or TextBox_Electricity_Meter_Serial_Number.Text.Contains("_") Or TextBox_Electricity_Meter_Serial_Number.Text.Contains(ControlChars.NullChar) Or TextBox_Electricity_Meter_Serial_Number.Text.Contains("|") Or TextBox_Electricity_Meter_Serial_Number.Text.Contains("'") Then
            Cursor = Cursors.Default
            MsgBox("Special character is not allowed in Electricity Meter Serial Number.", vbInformation, title:="AlbeLia®")
            TextBox_Electricity_Meter_Serial_Number.Focus()
            Exit Sub
        End If

        ' Like the water reading, the initial electricity reading is only checked for being empty.
        If TextBox_Initial_Electricity_Meter_Reading.Text = String.Empty Then
            Cursor = Cursors.Default
            MsgBox("Please fill in Initial Electricity Meter Reading.", vbInformation, title:="AlbeLia®")
            TextBox_Initial_Electricity_Meter_Reading.Focus()
            Exit Sub
        End If

        ' The vehicle count is only checked for being empty.
        If TextBox_Vehicles.Text = String.Empty Then
            Cursor = Cursors.Default
            MsgBox("Please fill in No. of Vehicles to be enrolled for Pay Parking.", vbInformation, title:="AlbeLia®")
            TextBox_Vehicles.Focus()
            Exit Sub
        End If

        ' Any exception in this block, including reading Rows(0) when no settings row exists for
        ' this KB_ID, is caught below. The user sees the message and the handler exits without
        ' inserting anything.
        Try
            ' The connection is opened only if it is closed, because the Finally blocks always
            ' close it and the second Try must reopen it.
            If connection.State = ConnectionState.Closed Then connection.Open()

            ' Reads the association settings row for the current KB_ID. Only the first row is
            ' used, and its OMI, Monthly_Dues_Bill and Parking_Bill flags decide which combo boxes
            ' are required.
            LoadDB("Select * from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt, connection)

            ' The Officer choice is required only when the OMI setting is exactly Yes. Any other
            ' value lets an empty Officer box through.
            If ComboBox_Officer.Text = String.Empty Then
                Dim Officer As String = dt.Rows(0)("OMI").ToString
                Select Case Officer
                    Case "Yes"
                        Cursor = Cursors.Default
                        MsgBox("Please select if this account is an account of an officer of the association.", vbInformation, title:="AlbeLia®")
                        ComboBox_Officer.Focus()
                        Exit Sub
                    Case Else
                End Select
            End If

            ' The billing choice is required if any of OMI, Monthly_Dues_Bill or Parking_Bill is
            ' Yes. The other two flags are only checked when OMI is not Yes, because OMI Yes has
            ' already exited. For example, with OMI No, Monthly_Dues_Bill No and Parking_Bill Yes,
            ' the handler stops at the parking check.
            If ComboBox_Bill_MD.Text = String.Empty Then
                Dim Officer As String = dt.Rows(0)("OMI").ToString
                Select Case Officer
                    Case "Yes"
                        Cursor = Cursors.Default
                        MsgBox("Please select if this account is to be auto-generated with monthly recurring bills or incentive.", vbInformation, title:="AlbeLia®")
                        ComboBox_Bill_MD.Focus()
                        Exit Sub
                    Case Else
                        Dim Monthly_Dues As String = dt.Rows(0)("Monthly_Dues_Bill").ToString
                        Select Case Monthly_Dues
                            Case "Yes"
                                Cursor = Cursors.Default
                                MsgBox("Please select if this account is to be auto-generated with monthly recurring bills or incentive.", vbInformation, title:="AlbeLia®")
                                ComboBox_Bill_MD.Focus()
                                Exit Sub
                            Case Else
                        End Select

                        Dim Parking As String = dt.Rows(0)("Parking_Bill").ToString
                        Select Case Parking
                            Case "Yes"
                                Cursor = Cursors.Default
                                MsgBox("Please select if this account is to be auto-generated with monthly recurring bills or incentive.", vbInformation, title:="AlbeLia®")
                                ComboBox_Bill_MD.Focus()
                                Exit Sub
                            Case Else
                        End Select
                End Select
            End If

            ' The Active choice is required whatever the settings say.
            If ComboBox_Active.Text = String.Empty Then
                Cursor = Cursors.Default
                MsgBox("Please select if this account is active or not.", vbInformation, title:="AlbeLia®")
                ComboBox_Active.Focus()
                Exit Sub
            End If

        Catch ex As Exception
            ' Exit Sub inside Catch still runs the Finally below, so the connection is closed a
            ' second time there.
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, title:="AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            ' Finally also runs on every validation Exit Sub inside the Try, so dt is disposed and
            ' the connection closed whichever way the block ends.
            dt.Dispose()
            connection.Close()
        End Try

        ' Called only after every check has passed. The call sits outside both Try blocks, so an
        ' exception from it is not caught by this handler.
        Button_Random_OMI_Click(sender, e)  'OMI

        ' dt1 receives the OMI setting, dt4 every owner row of the unit, and dt3 that unit's
        ' latest start date.
        Dim dt1 As New DataTable
        Dim dt2 As New DataTable
        Dim dt3 As New DataTable
        Dim dt4 As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()
            ' Reads the OMI value again because dt was disposed at the end of the first Try.
            LoadDB("Select OMI from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt1, connection)
            Dim QQ As String = dt1.Rows(0)("OMI").ToString
            ' Only the exact values Yes and No insert rows. Any other OMI value skips both
            ' inserts, but the log, cleanup and reset below still run.
            Select Case QQ
                Case "Yes"
                    ' Owner_Date_Started takes the server's Now(), Status is set to Present Owner,
                    ' and Membership_Fee to Not Yet Billed. The combo selections are stored as
                    ' their displayed text.
                    ExecuteNonQuery("insert into " & TableName5 & "(KB_ID,Unit_Number,Unit_Location,Account_Number,First_Name,Last_Name,Email_Address,Mobile_Phone,Unit_Area,Status,Owner_Date_Started,Water_Meter_Serial_Number,Initial_Water_Meter_Reading,Electricity_Meter_Serial_Number,Initial_Electricity_Meter_Reading,Vehicles,Bill_Monthly_Dues,Officer,Active,Membership_Fee) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & MySqlHelper.EscapeString(TextBox_Unit_Location.Text) & "','" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "','" & MySqlHelper.EscapeString(Textbox_First_Name.Text) & "','" & MySqlHelper.EscapeString(Textbox_Last_Name.Text) & "','" & MySqlHelper.EscapeString(Textbox_Email.Text.Trim) & "','" & MySqlHelper.EscapeString(Textbox_Mobile.Text) & "','" & MySqlHelper.EscapeString(TextBox_Area.Text) & "','Present Owner',Now(),'" & MySqlHelper.EscapeString(Textbox_Water_Meter_Serial_Number.Text) & "','" & MySqlHelper.EscapeString(TextBox_Initial_Water_Meter_Reading.Text) & "','" & MySqlHelper.EscapeString(TextBox_Electricity_Meter_Serial_Number.Text) & "','" & MySqlHelper.EscapeString(TextBox_Initial_Electricity_Meter_Reading.Text) & "','" & MySqlHelper.EscapeString(TextBox_Vehicles.Text) & "','" & ComboBox_Bill_MD.SelectedItem & "','" & ComboBox_Officer.SelectedItem & "','" & ComboBox_Active.SelectedItem & "','Not Yet Billed')", connection)
                    ' With OMI Yes, an officer gets FirstDayOfMonth(Now) in
                    ' Previous_Month_Year_OMI and a non-officer gets SQL NULL. If the Officer
                    ' selection is neither Yes nor No, no readings row is written.
                    If ComboBox_Officer.SelectedItem = "Yes" Then
                        ExecuteNonQuery("insert into " & TableName1 & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Water_Previous_Meter_Reading,Electricity_Previous_Meter_Reading,Previous_Month_Year_Water,Previous_Month_Year_Electricity,Previous_Month_Year_MD,Previous_Month_Year_PF,Previous_Month_Year_OMI) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "','" & MySqlHelper.EscapeString(Textbox_First_Name.Text) & "','" & MySqlHelper.EscapeString(Textbox_Last_Name.Text) & "','" & MySqlHelper.EscapeString(TextBox_Initial_Water_Meter_Reading.Text) & "', '" & MySqlHelper.EscapeString(TextBox_Initial_Electricity_Meter_Reading.Text) & "','" & FirstDayOfMonth(Now).ToString("yyyy-MM-dd") & "','" & FirstDayOfMonth(Now).ToString("yyyy-MM-dd") & "','" & FirstDayOfMonth(Now).ToString("yyyy-MM-dd") & "','" & FirstDayOfMonth(Now).ToString("yyyy-MM-dd") & "','" & FirstDayOfMonth(Now).ToString("yyyy-MM-dd") & "')", connection)
                    ElseIf ComboBox_Officer.SelectedItem = "No" Then
                        ' Same readings row as the officer branch, except that the OMI column is
                        ' the unquoted null, which stores SQL NULL.
                        ExecuteNonQuery("insert into " & TableName1 & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Water_Previous_Meter_Reading,Electricity_Previous_Meter_Reading,Previous_Month_Year_Water,Previous_Month_Year_Electricity,Previous_Month_Year_MD,Previous_Month_Year_PF,Previous_Month_Year_OMI) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "','" & MySqlHelper.EscapeString(Textbox_First_Name.Text) & "','" & MySqlHelper.EscapeString(Textbox_Last_Name.Text) & "','" & MySqlHelper.EscapeString(TextBox_Initial_Water_Meter_Reading.Text) & "', '" & MySqlHelper.EscapeString(TextBox_Initial_Electricity_Meter_Reading.Text) & "','" & FirstDayOfMonth(Now).ToString("yyyy-MM-dd") & "','" & FirstDayOfMonth(Now).ToString("yyyy-MM-dd") & "','" & FirstDayOfMonth(Now).ToString("yyyy-MM-dd") & "','" & FirstDayOfMonth(Now).ToString("yyyy-MM-dd") & "',null)", connection)
                    End If
                Case "No"
                    ' With OMI No, the Officer column receives the quoted text null, a
                    ' four-character string rather than SQL NULL.
                    ExecuteNonQuery("insert into " & TableName5 & "(KB_ID,Unit_Number,Unit_Location,Account_Number,First_Name,Last_Name,Email_Address,Mobile_Phone,Unit_Area,Status,Owner_Date_Started,Water_Meter_Serial_Number,Initial_Water_Meter_Reading,Electricity_Meter_Serial_Number,Initial_Electricity_Meter_Reading,Vehicles,Bill_Monthly_Dues,Officer,Active,Membership_Fee) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & MySqlHelper.EscapeString(TextBox_Unit_Location.Text) & "','" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "','" & MySqlHelper.EscapeString(Textbox_First_Name.Text) & "','" & MySqlHelper.EscapeString(Textbox_Last_Name.Text) & "','" & MySqlHelper.EscapeString(Textbox_Email.Text.Trim) & "','" & MySqlHelper.EscapeString(Textbox_Mobile.Text) & "','" & MySqlHelper.EscapeString(TextBox_Area.Text) & "','Present Owner',Now(),'" & MySqlHelper.EscapeString(Textbox_Water_Meter_Serial_Number.Text) & "','" & MySqlHelper.EscapeString(TextBox_Initial_Water_Meter_Reading.Text) & "','" & MySqlHelper.EscapeString(TextBox_Electricity_Meter_Serial_Number.Text) & "','" & MySqlHelper.EscapeString(TextBox_Initial_Electricity_Meter_Reading.Text) & "','" & MySqlHelper.EscapeString(TextBox_Vehicles.Text) & "','" & ComboBox_Bill_MD.SelectedItem & "','null','" & ComboBox_Active.SelectedItem & "','Not Yet Billed')", connection)
                    ' Every Previous_Month_Year column except OMI gets FirstDayOfMonth(Now)
                    ' formatted as yyyy-MM-dd. The initial meter readings become the previous
                    ' readings.
                    ExecuteNonQuery("insert into " & TableName1 & "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Water_Previous_Meter_Reading,Electricity_Previous_Meter_Reading,Previous_Month_Year_Water,Previous_Month_Year_Electricity,Previous_Month_Year_MD,Previous_Month_Year_PF,Previous_Month_Year_OMI) values ('" & My.Settings.KB_ID & "','" & Label_Unit_Number.Text & "','" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "','" & MySqlHelper.EscapeString(Textbox_First_Name.Text) & "','" & MySqlHelper.EscapeString(Textbox_Last_Name.Text) & "','" & MySqlHelper.EscapeString(TextBox_Initial_Water_Meter_Reading.Text) & "', '" & MySqlHelper.EscapeString(TextBox_Initial_Electricity_Meter_Reading.Text) & "','" & FirstDayOfMonth(Now).ToString("yyyy-MM-dd") & "','" & FirstDayOfMonth(Now).ToString("yyyy-MM-dd") & "','" & FirstDayOfMonth(Now).ToString("yyyy-MM-dd") & "','" & FirstDayOfMonth(Now).ToString("yyyy-MM-dd") & "',null)", connection)
            End Select

            ' The log row written next takes its text from TextBox_Log, so it stores whatever that
            ' box holds after this call.
            Log("Unit Number " & Label_Unit_Number.Text & " has new owner under account number " & Textbox_Account_Number.Text)

            ' Log_Date comes from the client clock as yyyy-MM-dd HH:mm:ss, while
            ' Owner_Date_Started above came from the server's Now(). TextBox_Log is cleared right
            ' after so the next log row starts empty.
            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
            TextBox_Log.Clear()

            Cursor = Cursors.Default
            ' The success message appears before the cleanup queries run, so a later failure still
            ' reaches the Catch message after this one.
            MsgBox("Owner information of Unit Number " & Label_Unit_Number.Text & " has been updated successfully.", vbInformation, title:="AlbeLia®")
            Main.Opacity = 100
            ' Turns this form's control box back on if it is off.
            If Me.ControlBox = False Then Me.ControlBox = True

            ' Removes rows for this unit whose Account_Number is null. CInt means a non-integer
            ' unit label throws here, and the Catch handles it.
            ExecuteNonQuery("delete from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & CInt(Label_Unit_Number.Text) & "' and Account_Number is null", connection)

            ' dt4 lists each owner row of the unit with its start date, and dt3 holds the unit's
            ' latest start date for comparison.
            LoadDB("select Owner_Date_Started as owner_date, Account_Number from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & CInt(Label_Unit_Number.Text) & "'", dt4, connection)
            LoadDB("select MAX(Owner_Date_Started) as latest_owner_date_started from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & CInt(Label_Unit_Number.Text) & "'", dt3, connection)
            ' Each row that started before the latest date is set to Past Owner and Active No,
            ' matched by Account_Number. For example, with rows started at T1 and at T2, where T2
            ' is the new row, only the T1 account is updated. The newest row, and any row tied
            ' with it, stays Present Owner.
            For i = 0 To dt4.Rows.Count - 1
                If CDate(dt4.Rows(i)("owner_date")) < CDate(dt3.Rows(0)("latest_owner_date_started")) Then ExecuteNonQuery("update " & TableName5 & " set Status='Past Owner',Active='No' where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & CInt(Label_Unit_Number.Text) & "' and Account_Number='" & MySqlHelper.EscapeString(dt4.Rows(i)("Account_Number").ToString) & "'", connection)
            Next i

            ' Reloads the form and resets its fields. Account_Number and TAN are cleared again
            ' after Formload_default_view, so they end up empty whatever the earlier calls leave
            ' in them.
            Unit_management_Load(sender, e)
            Button_Clear_Click(sender, e)
            Textbox_Account_Number.Clear()
            TextBox_TAN.Clear()
            Formload_default_view()
            Textbox_Account_Number.Clear()
            TextBox_TAN.Clear()

        Catch ex As Exception
            ' As in the first Try, the handler exits after the message and the Finally still
            ' closes the connection.
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, title:="AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            ' The Finally disposes the four tables and closes the connection on success, on the
            ' Catch exit, or on any other way out of the block.
            dt4.Dispose()
            dt1.Dispose()
            dt2.Dispose()
            dt3.Dispose()
            connection.Close()
        End Try

        ' Reached only when the second Try finishes without an exception, since its Catch exits
        ' first.
        Cursor = Cursors.Default
    End Sub

End Class
