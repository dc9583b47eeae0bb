' Saves edits to a unit owner's record from this Windows form. The click handler checks the fields
' one at a time and stops at the first failure, showing a message and moving focus to that
' control. It then reads the settings row in TableName2 (keyed by My.Settings.KB_ID) to decide
' whether the officer and billing combos must be filled. A second database pass compares the
' stored Active and Officer flags with the combo selections. From that it sets or clears
' Previous_Month_Year_OMI in TableName1, may insert an incentive transaction into TableName, and
' then writes every field to TableName5. Both passes share the form's connection, opening it only
' when it is closed and closing it in Finally, and every form value placed in SQL goes through
' SqlValue.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports MySql.Data.MySqlClient
Imports EASendMail
Imports System.Security.Cryptography
Imports System.Data.SqlTypes
Partial Public Class Unit_management
    Inherits System.Windows.Forms.Form

    Private Sub Button_Update_Owner_Click(sender As Object, e As EventArgs) Handles Button_Update_Owner.Click
        ' The wait cursor is set first, so each early Return below resets it to Default before its
        ' message box. Otherwise the form would be left showing a busy cursor.
        Me.Cursor = Cursors.WaitCursor
        ' Makes this button the form's AcceptButton, so after the first click pressing Enter on
        ' the form raises this handler again.
        AcceptButton = Button_Update_Owner
        ' Holds the settings row read in the first Try block; the Finally of that block disposes
        ' it.
        Dim dt_Com_Id As New DataTable
        ' The test is an exact comparison with String.Empty, so a name made only of spaces passes
        ' this check.
        If Textbox_First_Name.Text = String.Empty Then
            Me.Cursor = Cursors.Default
            MsgBox("Please fill in First Name.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            Textbox_First_Name.Focus()
            Return
        ElseIf Textbox_First_Name.Text.Contains(Chr(34)) Or Textbox_First_Name.Text.Contains("<") Or Textbox_First_Name.Text.Contains(">") Or Textbox_First_Name.Text.Contains(":") Or Textbox_First_Name.Text.Contains("/") Or Textbox_First_Name.Text.Contains("\") Or Textbox_First_Name.Text.Contains("?") Or Textbox_First_Name.Text.Contains("*") Or Textbox_First_Name.Text.Contains("_") Or Textbox_First_Name.Text.Contains(Chr(0)) Or Textbox_First_Name.Text.Contains("|") Or Textbox_First_Name.Text.Contains("'") Then
            ' Reached when the name contains any of these: double quote, angle brackets, colon,
            ' either slash, question mark, asterisk, underscore, the NUL character, pipe or
            ' apostrophe. A single one rejects the field, so "O'Neil" or "Mary_Ann" fails here.
            Me.Cursor = Cursors.Default
            MsgBox("Special character is not allowed in First Name.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            Textbox_First_Name.Focus()
            Return
        End If
        ' Last Name gets the same empty check and the same forbidden character set as First Name.
        If Textbox_Last_Name.Text = String.Empty Then
            Me.Cursor = Cursors.Default
            MsgBox("Please fill in Last Name.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            Textbox_Last_Name.Focus()
            Return
        ElseIf Textbox_Last_Name.Text.Contains(Chr(34)) Or Textbox_Last_Name.Text.Contains("<") Or Textbox_Last_Name.Text.Contains(">") Or Textbox_Last_Name.Text.Contains(":") Or Textbox_Last_Name.Text.Contains("/") Or Textbox_Last_Name.Text.Contains("\") Or Textbox_Last_Name.Text.Contains("?") Or Textbox_Last_Name.Text.Contains("*") Or Textbox_Last_Name.Text.Contains("_") Or Textbox_Last_Name.Text.Contains(Chr(0)) Or Textbox_Last_Name.Text.Contains("|") Or Textbox_Last_Name.Text.Contains("'") Then
            Me.Cursor = Cursors.Default
            MsgBox("Special character is not allowed in Last Name.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            Textbox_Last_Name.Focus()
            Return
        End If

        Dim isEmailAddress As New Regex("^([\w-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([\w-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$")
        ' Only the trimmed text is tested and saved, so leading or trailing spaces do no harm.
        If Not isEmailAddress.IsMatch(Textbox_Email.Text.Trim()) Then
            Me.Cursor = Cursors.Default
            MsgBox("Invalid Email Address.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            Textbox_Email.Focus()
            Return
        End If

        ' Only the character count is tested here: Len must be exactly 11, so both 10 and 12
        ' characters are rejected, each with its own message.
        If Textbox_Mobile.Text = String.Empty Then
            Me.Cursor = Cursors.Default
            MsgBox("Please fill in Mobile Number.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            Textbox_Mobile.Focus()
            Return
        ElseIf Len(Textbox_Mobile.Text) < 11 Then
            Me.Cursor = Cursors.Default
            MsgBox("Mobile number must be 11 digits.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            Textbox_Mobile.Focus()
            Return
        ElseIf Len(Textbox_Mobile.Text) > 11 Then
            Me.Cursor = Cursors.Default
            MsgBox("Mobile number must be 11 digits only.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            Textbox_Mobile.Focus()
            Return
        End If

        ' OrElse stops evaluation when the text is empty or not numeric, so CDec on the next
        ' branch only ever receives text that IsNumeric accepted.
        If TextBox_Area.Text = String.Empty OrElse Not IsNumeric(TextBox_Area.Text) Then
            Me.Cursor = Cursors.Default
            MsgBox("Please fill in Unit Area in square meter.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_Area.Focus()
            Return
        ElseIf CDec(TextBox_Area.Text) = 0 Then
            Me.Cursor = Cursors.Default
            MsgBox("Unit area should not be zero.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_Area.Focus()
            Return
        End If

        ' Unit Location is checked against the same forbidden character set as the name fields.
        If TextBox_Unit_Location.Text = String.Empty Then
            Me.Cursor = Cursors.Default
            MsgBox("Please fill in Unit Location.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_Unit_Location.Focus()
            Return
        ElseIf TextBox_Unit_Location.Text.Contains(Chr(34)) Or TextBox_Unit_Location.Text.Contains("<") Or TextBox_Unit_Location.Text.Contains(">") Or TextBox_Unit_Location.Text.Contains(":") Or TextBox_Unit_Location.Text.Contains("/") Or TextBox_Unit_Location.Text.Contains("\") Or TextBox_Unit_Location.Text.Contains("?") Or TextBox_Unit_Location.Text.Contains("*") Or TextBox_Unit_Location.Text.Contains("_") Or TextBox_Unit_Location.Text.Contains(Chr(0)) Or TextBox_Unit_Location.Text.Contains("|") Or TextBox_Unit_Location.Text.Contains("'") Then
            Me.Cursor = Cursors.Default
            MsgBox("Special character is not allowed in Unit Location.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_Unit_Location.Focus()
            Return
        End If

        ' The water meter serial number uses the same empty check and forbidden character set.
        If Textbox_Water_Meter_Serial_Number.Text = String.Empty Then
            Me.Cursor = Cursors.Default
            MsgBox("Please fill in Water Meter Serial Number.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            Textbox_Water_Meter_Serial_Number.Focus()
            Return
        ElseIf Textbox_Water_Meter_Serial_Number.Text.Contains(Chr(34)) Or Textbox_Water_Meter_Serial_Number.Text.Contains("<") Or Textbox_Water_Meter_Serial_Number.Text.Contains(">") Or Textbox_Water_Meter_Serial_Number.Text.Contains(":") Or Textbox_Water_Meter_Serial_Number.Text.Contains("/") Or Textbox_Water_Meter_Serial_Number.Text.Contains("\") Or Textbox_Water_Meter_Serial_Number.Text.Contains("?") Or Textbox_Water_Meter_Serial_Number.Text.Contains("*") Or Textbox_Water_Meter_Serial_Number.Text.Contains("_") Or Textbox_Water_Meter_Serial_Number.Text.Contains(Chr(0)) Or Textbox_Water_Meter_Serial_Number.Text.Contains("|") Or Textbox_Water_Meter_Serial_Number.Text.Contains("'") Then
            Me.Cursor = Cursors.Default
            MsgBox("Special character is not allowed in Water Meter Serial Number.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            Textbox_Water_Meter_Serial_Number.Focus()
            Return
        End If

        ' The initial reading is only required to be non-empty. Neither its characters nor whether
        ' it is numeric are tested before it is saved.
        If TextBox_Initial_Water_Meter_Reading.Text = String.Empty Then
            Me.Cursor = Cursors.Default
            MsgBox("Please fill in Initial Water Meter Reading.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_Initial_Water_Meter_Reading.Focus()
            Return
        End If

        ' The electricity meter serial number follows the same rules as the water meter serial
        ' number.
        If TextBox_Electricity_Meter_Serial_Number.Text = String.Empty Then
            Me.Cursor = Cursors.Default
            MsgBox("Please fill in Electricity Meter Serial Number.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_Electricity_Meter_Serial_Number.Focus()
            Return
        ElseIf TextBox_Electricity_Meter_Serial_Number.Text.Contains(Chr(34)) Or TextBox_Electricity_Meter_Serial_Number.Text.Contains("<") Or TextBox_Electricity_Meter_Serial_Number.Text.Contains(">") Or TextBox_Electricity_Meter_Serial_Number.Text.Contains(":") Or TextBox_Electricity_Meter_Serial_Number.Text.Contains("/") Or TextBox_Electricity_Meter_Serial_Number.Text.Contains("\") Or TextBox_Electricity_Meter_Serial_Number.Text.Contains("?") Or TextBox_Electricity_Meter_Serial_Number.Text.Contains("*") Or TextBox_Electricity_Meter_Serial_Number.Text.Contains("_") Or TextBox_Electricity_Meter_Serial_Number.Text.Contains(Chr(0)) Or TextBox_Electricity_Meter_Serial_Number.Text.Contains("|") Or TextBox_Electricity_Meter_Serial_Number.Text.Contains("'") Then
            Me.Cursor = Cursors.Default
            MsgBox("Special character is not allowed in Electricity Meter Serial Number.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_Electricity_Meter_Serial_Number.Focus()
            Return
        End If

        If TextBox_Initial_Electricity_Meter_Reading.Text = String.Empty Then
            Me.Cursor = Cursors.Default
            MsgBox("Please fill in Initial Electricity Meter Reading.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_Initial_Electricity_Meter_Reading.Focus()
            Return
        End If

        ' The vehicle count is only required to be non-empty.
        If TextBox_Vehicles.Text = String.Empty Then
            Me.Cursor = Cursors.Default
            MsgBox("Please fill in No. of Vehicles to be enrolled for Pay Parking.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            TextBox_Vehicles.Focus()
            Return
        End If

        ' The first database pass only decides which combo boxes are required. A Return from
        ' inside this Try still runs the Finally, which closes the connection.
        Try
            ' The connection is opened only when it is closed, so an already open connection is
            ' reused as it is.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            ' Rows(0) below assumes the settings query returned a row. If the table is empty,
            ' Rows(0) throws and the Catch shows the exception message.
            LoadDB("Select * from " + TableName2 + " where KB_ID='" + My.Settings.KB_ID + "'", dt_Com_Id, connection)
            ' The officer selection is required only when the settings column OMI holds exactly
            ' "Yes". The comparison is case-sensitive, so "yes" does not require it.
            If ComboBox_Officer.Text = String.Empty Then
                Dim OMI As String = dt_Com_Id.Rows(0).Item("OMI").ToString
                If OMI = "Yes" Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select if this account is an account of an officer of the association.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
                    ComboBox_Officer.Focus()
                    Return
                End If
            End If
            ' The billing combo is required if any of OMI, Monthly_Dues_Bill or Parking_Bill
            ' equals "Yes". All three checks show the same message, so the first match decides.
            If ComboBox_Bill_MD.Text = String.Empty Then
                Dim OMI1 As String = dt_Com_Id.Rows(0).Item("OMI").ToString
                If OMI1 = "Yes" Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select if this account is to be auto-generated with monthly recurring bills or incentive.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
                    ComboBox_Bill_MD.Focus()
                    Return
                End If
                Dim Monthly_Dues_bill As String = dt_Com_Id.Rows(0).Item("Monthly_Dues_Bill").ToString
                If Monthly_Dues_bill = "Yes" Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select if this account is to be auto-generated with monthly recurring bills or incentive.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
                    ComboBox_Bill_MD.Focus()
                    Return
                End If
                Dim parking_bill As String = dt_Com_Id.Rows(0).Item("Parking_Bill").ToString
                If parking_bill = "Yes" Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select if this account is to be auto-generated with monthly recurring bills or incentive.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
                    ComboBox_Bill_MD.Focus()
                    Return
                End If
            End If
            ' Active must always be chosen, whatever the settings row says.
            If ComboBox_Active.Text = String.Empty Then
                Me.Cursor = Cursors.Default
                MsgBox("Please select if this account is active or not.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
                ComboBox_Active.Focus()
                Return
            End If
        Catch ex As Exception
            ' The message adds a connectivity hint to every exception, whatever its cause, and the
            ' handler returns without saving anything.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Return
        Finally
            ' This Finally runs on success, on an early Return and on an exception alike, so the
            ' connection is closed before the second pass reopens it.
            dt_Com_Id.Dispose()
            connection.Close()
        End Try

        ' Calls the Button_Random_OMI handler before the save. The incentive inserts below read
        ' Textbox_Transaction_Reference_Number_OMI after this call.
        Button_Random_OMI_Click(sender, e)
        Dim dt_com As New DataTable
        Dim dt_owner_account As New DataTable
        ' Filled at most once per save, because only one branch below reads the incentive amount.
        Dim dt_omi_incentive_amount As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' OMI is read again in a fresh query. If it is neither "Yes" nor "No", no branch runs
            ' and TableName5 is not updated, yet the log and the success message still follow.
            LoadDB("Select OMI from " + TableName2 + " where KB_ID='" + My.Settings.KB_ID + "'", dt_com, connection)
            Dim omi As String = dt_com.Rows(0).Item("OMI").ToString

            If omi = "Yes" Then
                ' Reads the owner's stored Active and Officer flags, which are compared with the
                ' combo selections to detect a change in officer status.
                LoadDB("select Active, Officer from " + TableName5 + " where KB_ID='" + My.Settings.KB_ID + "' and Account_Number='" + SqlValue(Textbox_Account_Number.Text) + "'", dt_owner_account, connection)
                ' The outer split is on the stored Active flag; inside it the stored Officer flag
                ' chooses the transition.
                If dt_owner_account.Rows(0).Item("Active").ToString = "Yes" Then
                    ' Stored officer is "No". Choosing "Yes" is a promotion:
                    ' Previous_Month_Year_OMI is stamped and an incentive row is added before the
                    ' full update.
                    If dt_owner_account.Rows(0).Item("Officer").ToString = "No" Then
                        ' SelectedItem is an Object. If nothing is selected it compares as an
                        ' empty string, so the test is False and no incentive is written.
                        If ComboBox_Officer.SelectedItem = "Yes" Then
                            ' Stamps the first day of the current month, so a save made on the
                            ' 17th of a month records the 1st of that same month.
                            ExecuteNonQuery("update " + TableName1 + " set Previous_Month_Year_OMI='" + FirstDayOfMonth(Now).ToString("yyyy-MM-dd") + "' where KB_ID='" + My.Settings.KB_ID + "' and Account_Number='" + SqlValue(Textbox_Account_Number.Text) + "'", connection)
                        Dim officer_OMI_amount As Decimal
                        ' The settings column Officer_Monthly_Incentive is aliased so that the
                        ' read below can use the name officer_OMI_amount.
                        LoadDB("select Officer_Monthly_Incentive as officer_OMI_amount from " + TableName2 + " where KB_ID='" + My.Settings.KB_ID + "'", dt_omi_incentive_amount, connection)
                        ' A NULL amount becomes Nothing, which for Decimal is 0. CStr then gives
                        ' "0", and the transaction is inserted with amount 0.
                        If IsDBNull(dt_omi_incentive_amount.Rows(0).Item("officer_OMI_amount")) Then
                            officer_OMI_amount = Nothing
                        Else
                            officer_OMI_amount = dt_omi_incentive_amount.Rows(0).Item("officer_OMI_amount")
                        End If
                        ' The row is dated today, with For_Month_Year set to the first of this
                        ' month. It is typed 'Officer Monthly Incentive', marked 'Unused', and
                        ' carries the reference number from
                        ' Textbox_Transaction_Reference_Number_OMI.
                        ExecuteNonQuery("insert into " + TableName + "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Reference_Number,Transaction_Date,Amount,Transaction_Type,Bill_Status,For_Month_Year) values ('" + My.Settings.KB_ID + "','" + SqlValue(Label_Unit_Number.Text) + "','" + SqlValue(Textbox_Account_Number.Text) + "','" + SqlValue(Textbox_First_Name.Text) + "','" + SqlValue(Textbox_Last_Name.Text) + "','" + SqlValue(Textbox_Transaction_Reference_Number_OMI.Text) + "','" + Now.ToString("yyyy-MM-dd") + "','" + CStr(officer_OMI_amount) + "','Officer Monthly Incentive','Unused','" + FirstDayOfMonth(Now).ToString("yyyy-MM-dd") + "')", connection)
                        End If
                        ' This full-row update runs whether or not the officer status changed.
                        ' Every editable field, including the three combo selections, is
                        ' rewritten.
                        ExecuteNonQuery("update " + TableName5 + " Set First_Name='" + SqlValue(Textbox_First_Name.Text) + "',Last_Name='" + SqlValue(Textbox_Last_Name.Text) + "',Mobile_Phone='" + SqlValue(Textbox_Mobile.Text) + "',Unit_Area='" + SqlValue(TextBox_Area.Text) + "',Email_Address='" + SqlValue(Textbox_Email.Text.Trim) + "',Unit_Location='" + SqlValue(TextBox_Unit_Location.Text) + "',Water_Meter_Serial_Number='" + SqlValue(Textbox_Water_Meter_Serial_Number.Text) + "',Initial_Water_Meter_Reading='" + SqlValue(TextBox_Initial_Water_Meter_Reading.Text) + "',Electricity_Meter_Serial_Number='" + SqlValue(TextBox_Electricity_Meter_Serial_Number.Text) + "',Initial_Electricity_Meter_Reading='" + SqlValue(TextBox_Initial_Electricity_Meter_Reading.Text) + "',Vehicles='" + SqlValue(TextBox_Vehicles.Text) + "',Bill_Monthly_Dues='" & SqlValue(ComboBox_Bill_MD.SelectedItem) & "',Officer='" & SqlValue(ComboBox_Officer.SelectedItem) & "',Active='" & SqlValue(ComboBox_Active.SelectedItem) & "' where KB_ID='" + My.Settings.KB_ID + "' and Account_Number='" & SqlValue(Textbox_Account_Number.Text) & "'", connection)
                    ElseIf dt_owner_account.Rows(0).Item("Officer").ToString = "Yes" Then
                        ' Stored officer is "Yes". Choosing "No" sets Previous_Month_Year_OMI to
                        ' SQL NULL; incentive rows already inserted are left untouched.
                        If ComboBox_Officer.SelectedItem = "No" Then
                            ExecuteNonQuery("update " + TableName1 + " set Previous_Month_Year_OMI=null where KB_ID='" + My.Settings.KB_ID + "' and Account_Number='" + SqlValue(Textbox_Account_Number.Text) + "'", connection)
                        End If
                        ' This is the same full-row update as in the other branches.
                        ExecuteNonQuery("update " + TableName5 + " Set First_Name='" + SqlValue(Textbox_First_Name.Text) + "',Last_Name='" + SqlValue(Textbox_Last_Name.Text) + "',Mobile_Phone='" + SqlValue(Textbox_Mobile.Text) + "',Unit_Area='" + SqlValue(TextBox_Area.Text) + "',Email_Address='" + SqlValue(Textbox_Email.Text.Trim) + "',Unit_Location='" + SqlValue(TextBox_Unit_Location.Text) + "',Water_Meter_Serial_Number='" + SqlValue(Textbox_Water_Meter_Serial_Number.Text) + "',Initial_Water_Meter_Reading='" + SqlValue(TextBox_Initial_Water_Meter_Reading.Text) + "',Electricity_Meter_Serial_Number='" + SqlValue(TextBox_Electricity_Meter_Serial_Number.Text) + "',Initial_Electricity_Meter_Reading='" + SqlValue(TextBox_Initial_Electricity_Meter_Reading.Text) + "',Vehicles='" + SqlValue(TextBox_Vehicles.Text) + "',Bill_Monthly_Dues='" & SqlValue(ComboBox_Bill_MD.SelectedItem) & "',Officer='" & SqlValue(ComboBox_Officer.SelectedItem) & "',Active='" & SqlValue(ComboBox_Active.SelectedItem) & "' where KB_ID='" + My.Settings.KB_ID + "' and Account_Number='" & SqlValue(Textbox_Account_Number.Text) & "'", connection)
                    Else
                        ' Reached when the stored Officer is neither "Yes" nor "No", such as the
                        ' text 'null' written by the OMI "No" path. It behaves exactly like a
                        ' stored "No".
                        If ComboBox_Officer.SelectedItem = "Yes" Then
                            ExecuteNonQuery("update " + TableName1 + " set Previous_Month_Year_OMI='" + FirstDayOfMonth(Now).ToString("yyyy-MM-dd") + "' where KB_ID='" + My.Settings.KB_ID + "' and Account_Number='" + SqlValue(Textbox_Account_Number.Text) + "'", connection)
                        Dim officer_OMI_amount As Decimal
                        LoadDB("select Officer_Monthly_Incentive as officer_OMI_amount from " + TableName2 + " where KB_ID='" + My.Settings.KB_ID + "'", dt_omi_incentive_amount, connection)
                        If IsDBNull(dt_omi_incentive_amount.Rows(0).Item("officer_OMI_amount")) Then
                            officer_OMI_amount = Nothing
                        Else
                            officer_OMI_amount = dt_omi_incentive_amount.Rows(0).Item("officer_OMI_amount")
                        End If
                        ' This is the same incentive insert as in the stored "No" branch, with the
                        ' same handling of a NULL amount.
                        ExecuteNonQuery("insert into " + TableName + "(KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Reference_Number,Transaction_Date,Amount,Transaction_Type,Bill_Status,For_Month_Year) values ('" + My.Settings.KB_ID + "','" + SqlValue(Label_Unit_Number.Text) + "','" + SqlValue(Textbox_Account_Number.Text) + "','" + SqlValue(Textbox_First_Name.Text) + "','" + SqlValue(Textbox_Last_Name.Text) + "','" + SqlValue(Textbox_Transaction_Reference_Number_OMI.Text) + "','" + Now.ToString("yyyy-MM-dd") + "','" + CStr(officer_OMI_amount) + "','Officer Monthly Incentive','Unused','" + FirstDayOfMonth(Now).ToString("yyyy-MM-dd") + "')", connection)
                        End If
                        ExecuteNonQuery("update " + TableName5 + " Set First_Name='" + SqlValue(Textbox_First_Name.Text) + "',Last_Name='" + SqlValue(Textbox_Last_Name.Text) + "',Mobile_Phone='" + SqlValue(Textbox_Mobile.Text) + "',Unit_Area='" + SqlValue(TextBox_Area.Text) + "',Email_Address='" + SqlValue(Textbox_Email.Text.Trim) + "',Unit_Location='" + SqlValue(TextBox_Unit_Location.Text) + "',Water_Meter_Serial_Number='" + SqlValue(Textbox_Water_Meter_Serial_Number.Text) + "',Initial_Water_Meter_Reading='" + SqlValue(TextBox_Initial_Water_Meter_Reading.Text) + "',Electricity_Meter_Serial_Number='" + SqlValue(TextBox_Electricity_Meter_Serial_Number.Text) + "',Initial_Electricity_Meter_Reading='" + SqlValue(TextBox_Initial_Electricity_Meter_Reading.Text) + "',Vehicles='" + SqlValue(TextBox_Vehicles.Text) + "',Bill_Monthly_Dues='" & SqlValue(ComboBox_Bill_MD.SelectedItem) & "',Officer='" & SqlValue(ComboBox_Officer.SelectedItem) & "',Active='" & SqlValue(ComboBox_Active.SelectedItem) & "' where KB_ID='" + My.Settings.KB_ID + "' and Account_Number='" & SqlValue(Textbox_Account_Number.Text) & "'", connection)
                    End If
                Else
                    ' For an account stored as inactive, the stamp is set or cleared only from the
                    ' current selection, and no incentive row is ever inserted.
                    If ComboBox_Officer.SelectedItem = "Yes" Then
                        ExecuteNonQuery("update " + TableName1 + " set Previous_Month_Year_OMI='" + FirstDayOfMonth(Now).ToString("yyyy-MM-dd") + "' where KB_ID='" + My.Settings.KB_ID + "' and Account_Number='" + SqlValue(Textbox_Account_Number.Text) + "'", connection)
                    Else
                        ExecuteNonQuery("update " + TableName1 + " set Previous_Month_Year_OMI=null where KB_ID='" + My.Settings.KB_ID + "' and Account_Number='" + SqlValue(Textbox_Account_Number.Text) + "'", connection)
                    End If
                    ' The owner row is still fully updated, so a change to Active from this form
                    ' takes effect here.
                    ExecuteNonQuery("update " + TableName5 + " Set First_Name='" + SqlValue(Textbox_First_Name.Text) + "',Last_Name='" + SqlValue(Textbox_Last_Name.Text) + "',Mobile_Phone='" + SqlValue(Textbox_Mobile.Text) + "',Unit_Area='" + SqlValue(TextBox_Area.Text) + "',Email_Address='" + SqlValue(Textbox_Email.Text.Trim) + "',Unit_Location='" + SqlValue(TextBox_Unit_Location.Text) + "',Water_Meter_Serial_Number='" + SqlValue(Textbox_Water_Meter_Serial_Number.Text) + "',Initial_Water_Meter_Reading='" + SqlValue(TextBox_Initial_Water_Meter_Reading.Text) + "',Electricity_Meter_Serial_Number='" + SqlValue(TextBox_Electricity_Meter_Serial_Number.Text) + "',Initial_Electricity_Meter_Reading='" + SqlValue(TextBox_Initial_Electricity_Meter_Reading.Text) + "',Vehicles='" + SqlValue(TextBox_Vehicles.Text) + "',Bill_Monthly_Dues='" & SqlValue(ComboBox_Bill_MD.SelectedItem) & "',Officer='" & SqlValue(ComboBox_Officer.SelectedItem) & "',Active='" & SqlValue(ComboBox_Active.SelectedItem) & "' where KB_ID='" + My.Settings.KB_ID + "' and Account_Number='" & SqlValue(Textbox_Account_Number.Text) & "'", connection)
                End If
            ElseIf omi = "No" Then
                ' With OMI turned off, Officer is stored as the quoted text 'null', a string and
                ' not SQL NULL, and TableName1 is not touched.
                ExecuteNonQuery("update " + TableName5 + " Set First_Name='" + SqlValue(Textbox_First_Name.Text) + "',Last_Name='" + SqlValue(Textbox_Last_Name.Text) + "',Mobile_Phone='" + SqlValue(Textbox_Mobile.Text) + "',Unit_Area='" + SqlValue(TextBox_Area.Text) + "',Email_Address='" + SqlValue(Textbox_Email.Text.Trim) + "',Unit_Location='" + SqlValue(TextBox_Unit_Location.Text) + "',Water_Meter_Serial_Number='" + SqlValue(Textbox_Water_Meter_Serial_Number.Text) + "',Initial_Water_Meter_Reading='" + SqlValue(TextBox_Initial_Water_Meter_Reading.Text) + "',Electricity_Meter_Serial_Number='" + SqlValue(TextBox_Electricity_Meter_Serial_Number.Text) + "',Initial_Electricity_Meter_Reading='" + SqlValue(TextBox_Initial_Electricity_Meter_Reading.Text) + "',Vehicles='" + SqlValue(TextBox_Vehicles.Text) + "',Bill_Monthly_Dues='" & SqlValue(ComboBox_Bill_MD.SelectedItem) & "',Officer='null',Active='" & SqlValue(ComboBox_Active.SelectedItem) & "' where KB_ID='" + My.Settings.KB_ID + "' and Account_Number='" & SqlValue(Textbox_Account_Number.Text) & "'", connection)
            End If

            ' Log receives the unit and account numbers from the form. The row inserted next takes
            ' its text from TextBox_Log, which is cleared right after that insert.
            Log("Unit Number " + Label_Unit_Number.Text + " under account number " + Textbox_Account_Number.Text + " has updated some information.")
            ' The timestamp uses a 24-hour clock, and only the log text goes through SqlValue.
            ExecuteNonQuery("insert into " + TableName4 + " (KB_ID, Log_Date, Log) values ('" + My.Settings.KB_ID + "','" + Now.ToString("yyyy-MM-dd HH:mm:ss") + "','" + SqlValue(TextBox_Log.Text) + "')", connection)
            TextBox_Log.Clear()
            Hide_show_label_textbox_bill()
            Me.Cursor = Cursors.Default
            ' The success message is shown before the form reloads, while Label_Unit_Number still
            ' holds the unit that was saved.
            MsgBox("Owner information of Unit Number " + Label_Unit_Number.Text + " has been updated successfully.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "AlbeLia®")
            ' Reloads the form and then clears it. The account number, TAN and search boxes are
            ' cleared last, after the default view is restored.
            Unit_management_Load(sender, e)
            Button_Clear_Click(sender, e)
            Formload_default_view()
            Textbox_Account_Number.Clear()
            TextBox_TAN.Clear()
            TextBox_Search_Owner.Clear()
        Catch ex As Exception
            ' Statements that already ran in this Try are not undone here. A failure after the
            ' TableName1 update, for example, leaves that change in place.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Return
        Finally
            ' dt_com and dt_owner_account are disposed here, and the connection is closed on every
            ' exit from the second pass.
            dt_com.Dispose()
            dt_owner_account.Dispose()
            connection.Close()
        End Try
        ' Reached only on the success path, because the Catch returns.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Convert.ToString turns Nothing into an empty string. MySqlHelper.EscapeString then escapes
    ''' quote and backslash characters so the value can sit inside a single-quoted literal; for
    ''' example, ab'c becomes ab\'c.
    ''' </summary>
    Private Shared Function SqlValue(value As Object) As String
        Return MySqlHelper.EscapeString(Convert.ToString(value))
    End Function
End Class
