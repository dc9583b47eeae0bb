' Handles loading the preferences form and the input boxes of its billing sections. On load, the
' form reads the account's preference row from TableName2 and its package row from TableName3,
' both selected by KB_ID over the shared connection. A null HOA_Name puts the form into first-run
' mode; otherwise each stored bill setting is copied into the checkboxes, radio buttons and text
' boxes. Setting the dues, water and electricity checkboxes raises handlers here that re-query the
' preference row and enable, clear or refill their section, and each of them opens the shared
' connection if it is closed and closes it in Finally. KeyPress handlers keep the amount boxes to
' digits with one dot and two decimals, and Validating handlers strip single quotes.
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Imports System.ComponentModel

Partial Public Class preferences
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filters keystrokes so the box can only hold a decimal amount with at most one dot and two
    ''' digits after it. Setting e.Handled to True discards the key before it reaches the text.
    ''' </summary>
    Private Sub TextBox_Membership_PSM_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Membership_PSM.KeyPress
        ' Backspace, digits and the dot are the only keys that pass this first test, so any other
        ' character, including control keys other than Backspace, is swallowed here.
        If Not e.KeyChar = ControlChars.Back And Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." Then
            'Non-numeric character is not allowed
            e.Handled = True
        ElseIf e.KeyChar = "." And TextBox_Membership_PSM.Text.IndexOf(".") <> -1 Then
            ' A dot is refused once the text already contains one, so the value never carries two
            ' decimal separators.
            e.Handled = True
        ElseIf e.KeyChar = "." Then
            ' A first dot is accepted wherever the caret is, so entries such as ".5" can be typed.
            e.Handled = False
        ElseIf Char.IsDigit(e.KeyChar) AndAlso TextBox_Membership_PSM.Text.IndexOf(".") <> -1 AndAlso TextBox_Membership_PSM.SelectionStart > TextBox_Membership_PSM.Text.IndexOf(".") AndAlso TextBox_Membership_PSM.Text.Length >= TextBox_Membership_PSM.Text.IndexOf(".") + 3 Then
            ' A digit is refused only when the caret sits after the dot and the text already
            ' reaches two places past it. For "12.34" the dot is at index 2 and the length of 5
            ' meets 2 + 3, so a digit typed at the end is dropped, while a digit typed before the
            ' dot is still allowed.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the box and removes every single quote. The SQL text built in this
    ''' class wraps values in single quotes, where a stray quote would end the literal early.
    ''' </summary>
    Private Sub Textbox_Membership_PSM_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_Membership_PSM.Validating
        TextBox_Membership_PSM.Text = TextBox_Membership_PSM.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' Same two-decimal key filter as TextBox_Membership_PSM, applied to TextBox_New_Tenant_FA.
    ''' Each box tests its own Text and SelectionStart, so the boxes never affect one another.
    ''' </summary>
    Private Sub TextBox_New_Tenant_FA_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_New_Tenant_FA.KeyPress
        If Not e.KeyChar = ControlChars.Back And Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." Then
            'Non-numeric character is not allowed
            e.Handled = True
        ElseIf e.KeyChar = "." And TextBox_New_Tenant_FA.Text.IndexOf(".") <> -1 Then
            e.Handled = True
        ElseIf e.KeyChar = "." Then
            e.Handled = False
        ElseIf Char.IsDigit(e.KeyChar) AndAlso TextBox_New_Tenant_FA.Text.IndexOf(".") <> -1 AndAlso TextBox_New_Tenant_FA.SelectionStart > TextBox_New_Tenant_FA.Text.IndexOf(".") AndAlso TextBox_New_Tenant_FA.Text.Length >= TextBox_New_Tenant_FA.Text.IndexOf(".") + 3 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Quote stripping as for the other amount boxes, so this value can also sit inside a
    ''' single-quoted literal.
    ''' </summary>
    Private Sub Textbox_New_Tenant_FA_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_New_Tenant_FA.Validating
        TextBox_New_Tenant_FA.Text = TextBox_New_Tenant_FA.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' Same key filter again, for TextBox_New_Tenant_PSM.
    ''' </summary>
    Private Sub TextBox_New_Tenant_PSM_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_New_Tenant_PSM.KeyPress
        If Not e.KeyChar = ControlChars.Back And Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." Then
            'Non-numeric character is not allowed
            e.Handled = True
        ElseIf e.KeyChar = "." And TextBox_New_Tenant_PSM.Text.IndexOf(".") <> -1 Then
            e.Handled = True
        ElseIf e.KeyChar = "." Then
            e.Handled = False
        ElseIf Char.IsDigit(e.KeyChar) AndAlso TextBox_New_Tenant_PSM.Text.IndexOf(".") <> -1 AndAlso TextBox_New_Tenant_PSM.SelectionStart > TextBox_New_Tenant_PSM.Text.IndexOf(".") AndAlso TextBox_New_Tenant_PSM.Text.Length >= TextBox_New_Tenant_PSM.Text.IndexOf(".") + 3 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Textbox_New_Tenant_PSM_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_New_Tenant_PSM.Validating
        TextBox_New_Tenant_PSM.Text = TextBox_New_Tenant_PSM.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' Same filter for the incentive amount, which Admin_Load fills only when the stored OMI column
    ''' is "Yes".
    ''' </summary>
    Private Sub TextBox_Incentive_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Incentive.KeyPress
        If Not e.KeyChar = ControlChars.Back And Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." Then
            'Non-numeric character is not allowed
            e.Handled = True
        ElseIf e.KeyChar = "." And TextBox_Incentive.Text.IndexOf(".") <> -1 Then
            e.Handled = True
        ElseIf e.KeyChar = "." Then
            e.Handled = False
        ElseIf Char.IsDigit(e.KeyChar) AndAlso TextBox_Incentive.Text.IndexOf(".") <> -1 AndAlso TextBox_Incentive.SelectionStart > TextBox_Incentive.Text.IndexOf(".") AndAlso TextBox_Incentive.Text.Length >= TextBox_Incentive.Text.IndexOf(".") + 3 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Textbox_Incentive_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_Incentive.Validating
        TextBox_Incentive.Text = TextBox_Incentive.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' The association name gets quote stripping but has no KeyPress filter here, so every other
    ''' character it contains is kept.
    ''' </summary>
    Private Sub TextBox_HOA_Name_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_HOA_Name.Validating
        TextBox_HOA_Name.Text = TextBox_HOA_Name.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' Reads the preference row for My.Settings.KB_ID and the package row, then shows the unit
    ''' count and password. It then either sets up first-run mode or restores every saved bill
    ''' setting into the controls.
    ''' </summary>
    Private Sub Admin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        ' The form is resized in code on each load to 1080 by 700 pixels, which replaces any size
        ' set in the designer.
        Me.Size = New Size(1080, 700)
        Dim dt1 As New DataTable, Package_dt As New DataTable
        Try
            ' ConnectionState.Closed is 0, so the shared connection is opened only when it is
            ' closed. The Finally block closes it again, which leaves it closed between events.
            If connection.State = 0 Then connection.Open()
            ' dt1 receives the preference row that decides the form's mode, while Package_dt
            ' supplies only the unit count.
            LoadDB("select * from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt1, connection)
            LoadDB("select * from " & TableName3 & " where KB_ID='" & My.Settings.KB_ID & "'", Package_dt, connection)
            ' Only the first row of each result is read. If either table has no row for this
            ' KB_ID, Rows(0) throws and the Catch block shows the message box.
            Label_Number_Of_Units.Text = Package_dt.Rows(0)("package_unit_count").ToString
            Label_Password.Text = dt1.Rows(0)("Password").ToString
            ' A null HOA_Name marks preferences that were never saved, and it switches the form
            ' into first-run mode.
            If IsDBNull(dt1.Rows(0)("HOA_Name")) Then
                'main window will not show up in the taskbar while the preferences window does
                Main.ShowInTaskbar = False

                'Disable close button on control box 
                ControlBox = False

                'Display save button and hide update button if the page is load for the first time
                Button_Preferences_Save.Visible = True
                Button_Preferences_Update.Visible = False

                'If the page is load for the first time, association name textbox is focused
                AcceptButton = Button_Preferences_Save
                TextBox_HOA_Name.Focus()
            Else
                'Hide save button and display update button if the preferences were saved before
                Button_Preferences_Save.Visible = False
                Button_Preferences_Update.Visible = True

                'If the preferences were saved before, update button is used as the enter button
                AcceptButton = Button_Preferences_Update

                ' Restores the saved settings. These fields are read with ToString, so a null
                ' column shows as an empty box rather than throwing.
                TextBox_HOA_Name.Text = dt1.Rows(0)("HOA_Name").ToString
                TextBox_Gmail_ID.Text = dt1.Rows(0)("Gmail_ID").ToString
                TextBox_App_Password.Text = dt1.Rows(0)("App_Password").ToString
                ' CheckBox_OMI works inverted: a stored "Yes" fills the incentive and leaves the
                ' box unchecked, while "No" checks it and clears the amount. Any other value,
                ' including null, leaves both controls as the designer set them.
                If dt1.Rows(0)("OMI").ToString = "Yes" Then
                    TextBox_Incentive.Text = dt1.Rows(0)("Officer_Monthly_Incentive").ToString
                    CheckBox_OMI.Checked = False
                ElseIf dt1.Rows(0)("OMI").ToString = "No" Then
                    TextBox_Incentive.Text = String.Empty
                    CheckBox_OMI.Checked = True
                End If

                ' Monthly_Dues holds one amount, shown in the FA box when
                ' Monthly_Dues_Fixed_Amount is "Yes" and in the PSM box for any other value.
                ' Checking CheckBox_Monthly_Dues raises its CheckedChanged handler when the state
                ' changes. That handler re-queries the row, fills the box itself, closes the
                ' shared connection and resets the cursor before control returns here.
                If dt1.Rows(0)("Monthly_Dues_Bill").ToString = "Yes" Then
                    If dt1.Rows(0)("Monthly_Dues_Fixed_Amount").ToString = "Yes" Then
                        CheckBox_Monthly_Dues.Checked = True
                        RadioButton_Monthly_Dues_FA.Checked = True
                        TextBox_Monthly_Dues_FA.Text = dt1.Rows(0)("Monthly_Dues").ToString
                    Else
                        CheckBox_Monthly_Dues.Checked = True
                        RadioButton_Monthly_Dues_PSM.Checked = True
                        TextBox_Monthly_Dues_PSM.Text = dt1.Rows(0)("Monthly_Dues").ToString
                    End If
                Else
                    ' Unchecking a box that is already unchecked raises no CheckedChanged event,
                    ' so the radios are disabled explicitly here instead of by the handler.
                    CheckBox_Monthly_Dues.Checked = False
                    TextBox_Monthly_Dues_FA.Text = String.Empty
                    TextBox_Monthly_Dues_PSM.Text = String.Empty
                    RadioButton_Monthly_Dues_FA.Enabled = False
                    RadioButton_Monthly_Dues_PSM.Enabled = False
                End If

                ' A change to CheckBox_Water runs CheckBox_Water_CheckedChanged, which fills the
                ' same three boxes from a fresh query and blanks zero amounts. The assignments
                ' below then write the stored text again, so zero values reappear here instead of
                ' staying blank.
                If dt1.Rows(0)("Water_Bill").ToString = "Yes" Then
                    CheckBox_Water.Checked = True
                    TextBox_Water_Rate.Text = dt1.Rows(0)("Water_Rate").ToString
                    TextBox_Water_Minimum.Text = dt1.Rows(0)("Water_Minimum").ToString
                    TextBox_Water_Connection.Text = dt1.Rows(0)("Water_Connection_Fee").ToString
                Else
                    CheckBox_Water.Checked = False
                    TextBox_Water_Rate.Text = String.Empty
                    TextBox_Water_Minimum.Text = String.Empty
                    TextBox_Water_Connection.Text = String.Empty
                End If

                ' Electricity follows the water pattern: its handler runs first, and the stored
                ' text written below replaces any blanks that handler left.
                If dt1.Rows(0)("Electricity_Bill").ToString = "Yes" Then
                    CheckBox_Electricity.Checked = True
                    TextBox_Electricity_Rate.Text = dt1.Rows(0)("Electricity_Rate").ToString
                    TextBox_Electricity_Minimum.Text = dt1.Rows(0)("Electricity_Minimum").ToString
                    TextBox_Electricity_Connection.Text = dt1.Rows(0)("Electricity_Connection_Fee").ToString
                Else
                    CheckBox_Electricity.Checked = False
                    TextBox_Electricity_Rate.Text = String.Empty
                    TextBox_Electricity_Minimum.Text = String.Empty
                    TextBox_Electricity_Connection.Text = String.Empty
                End If

                ' Parking keeps a single fee with no FA or PSM choice, so only one box is filled
                ' or cleared.
                If dt1.Rows(0)("Parking_Bill").ToString = "Yes" Then
                    CheckBox_Parking.Checked = True
                    TextBox_Parking_Fee.Text = dt1.Rows(0)("Parking_Fee_Per_Vehicle").ToString
                Else
                    CheckBox_Parking.Checked = False
                    TextBox_Parking_Fee.Text = String.Empty
                End If

                ' Membership repeats the dues pattern: one fee column is shown in the FA or PSM
                ' box according to Membership_Fixed_Amount, and the radios are disabled explicitly
                ' when the bill is off.
                If dt1.Rows(0)("Membership_Bill").ToString = "Yes" Then
                    If dt1.Rows(0)("Membership_Fixed_Amount").ToString = "Yes" Then
                        CheckBox_Membership.Checked = True
                        RadioButton_Membership_FA.Checked = True
                        TextBox_Membership_FA.Text = dt1.Rows(0)("Membership_Fee").ToString
                    Else
                        CheckBox_Membership.Checked = True
                        RadioButton_Membership_PSM.Checked = True
                        TextBox_Membership_PSM.Text = dt1.Rows(0)("Membership_Fee").ToString
                    End If
                Else
                    CheckBox_Membership.Checked = False
                    TextBox_Membership_FA.Text = String.Empty
                    TextBox_Membership_PSM.Text = String.Empty
                    RadioButton_Membership_FA.Enabled = False
                    RadioButton_Membership_PSM.Enabled = False
                End If

                ' New_Tenant follows the same pattern with New_Tenant_Fixed_Amount choosing the
                ' box for New_Tenant_Fee.
                If dt1.Rows(0)("New_Tenant_Bill").ToString = "Yes" Then
                    If dt1.Rows(0)("New_Tenant_Fixed_Amount").ToString = "Yes" Then
                        CheckBox_New_Tenant.Checked = True
                        RadioButton_New_Tenant_FA.Checked = True
                        TextBox_New_Tenant_FA.Text = dt1.Rows(0)("New_Tenant_Fee").ToString
                    Else
                        CheckBox_New_Tenant.Checked = True
                        RadioButton_New_Tenant_PSM.Checked = True
                        TextBox_New_Tenant_PSM.Text = dt1.Rows(0)("New_Tenant_Fee").ToString
                    End If
                Else
                    CheckBox_New_Tenant.Checked = False
                    TextBox_New_Tenant_FA.Text = String.Empty
                    TextBox_New_Tenant_PSM.Text = String.Empty
                    RadioButton_New_Tenant_FA.Enabled = False
                    RadioButton_New_Tenant_PSM.Enabled = False
                End If

                ' Only the checkbox is restored for Other_Bill, and no amount column is read for
                ' it.
                If dt1.Rows(0)("Other_Bill").ToString = "Yes" Then
                    CheckBox_Other.Checked = True
                Else
                    CheckBox_Other.Checked = False
                End If

            End If
        Catch ex As Exception
            ' The cursor is reset here because Exit Sub skips the reset at the end. Finally still
            ' runs after Exit Sub, disposing the tables and closing the connection a second time.
            Me.Cursor = Cursors.Default
            ' Every failure ends in this one message, including a missing row, a failed cast or a
            ' connection error. It appends a connectivity hint to the exception text.
            MsgBox(ex.Message & " " & "Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt1.Dispose()
            Package_dt.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Appends a line to TextBox_Log from any thread. Off the UI thread it calls itself again
    ''' through Invoke with a dLogger delegate, so the append runs on the thread that owns the
    ''' control, and the caller waits until it has run.
    ''' </summary>
    Private Sub Log(ByVal str As String)
        If TextBox_Log.InvokeRequired Then
            Dim d As New dLogger(AddressOf Log)
            TextBox_Log.Invoke(d, New Object() {str})
        Else
            TextBox_Log.AppendText(str & vbCrLf)
            ' The caret moves to the second-to-last character before scrolling. For an empty log,
            ' appending "ok" plus CRLF gives a length of 4 and puts the caret at 3, so the new
            ' line stays in view, and the appended CRLF keeps the index from going negative.
            TextBox_Log.Select(TextBox_Log.TextLength - 1, 0)
            TextBox_Log.ScrollToCaret()
        End If
    End Sub

    ''' <summary>
    ''' Re-reads the preference row on every toggle, so switching the box off and on again shows the
    ''' last saved amount rather than what was typed.
    ''' </summary>
    Private Sub CheckBox_Monthly_Dues_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Monthly_Dues.CheckedChanged
        Me.Cursor = Cursors.WaitCursor
        Dim dt_preference As New DataTable
        Try
            ' Each toggle costs a database round trip. The connection is opened here and closed in
            ' Finally, including when Admin_Load raises this event during loading.
            If connection.State = 0 Then connection.Open()
            LoadDB("select * from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_preference, connection)
            ' A null Monthly_Dues means no dues were ever saved. The row itself must exist,
            ' because Rows(0) on an empty result throws and ends in the message box.
            If IsDBNull(dt_preference.Rows(0)("Monthly_Dues")) Then
                Select Case CheckBox_Monthly_Dues.Checked
                    Case True
                        ' With nothing saved, checking the box enables both amount boxes empty and
                        ' preselects the FA radio.
                        TextBox_Monthly_Dues_FA.Enabled = True
                        TextBox_Monthly_Dues_FA.Text = String.Empty
                        TextBox_Monthly_Dues_PSM.Enabled = True
                        TextBox_Monthly_Dues_PSM.Text = String.Empty
                        RadioButton_Monthly_Dues_FA.Checked = True
                        RadioButton_Monthly_Dues_PSM.Checked = False
                        RadioButton_Monthly_Dues_FA.Enabled = True
                        RadioButton_Monthly_Dues_PSM.Enabled = True
                    ' Unchecking clears and disables both boxes and both radios in either branch,
                    ' so a disabled section never shows old amounts.
                    Case False
                        TextBox_Monthly_Dues_FA.Enabled = False
                        TextBox_Monthly_Dues_FA.Text = String.Empty
                        TextBox_Monthly_Dues_PSM.Enabled = False
                        TextBox_Monthly_Dues_PSM.Text = String.Empty
                        RadioButton_Monthly_Dues_FA.Checked = False
                        RadioButton_Monthly_Dues_PSM.Checked = False
                        RadioButton_Monthly_Dues_FA.Enabled = False
                        RadioButton_Monthly_Dues_PSM.Enabled = False
                End Select
            Else
                Select Case CheckBox_Monthly_Dues.Checked
                    Case True
                        RadioButton_Monthly_Dues_FA.Enabled = True
                        RadioButton_Monthly_Dues_PSM.Enabled = True

                        ' With a saved amount, the stored flag picks the radio: "Yes" selects FA
                        ' and any other value selects PSM. The amount goes only into the box of
                        ' the chosen radio.
                        If dt_preference.Rows(0)("Monthly_Dues_Fixed_Amount").ToString = "Yes" Then
                            RadioButton_Monthly_Dues_FA.Checked = True
                            ' CDec converts the stored value to Decimal before CStr, so a value
                            ' that is not numeric throws an InvalidCastException, which the Catch
                            ' block reports.
                            TextBox_Monthly_Dues_FA.Text = CStr(CDec(dt_preference.Rows(0)("Monthly_Dues")))
                        Else
                            RadioButton_Monthly_Dues_PSM.Checked = True
                            TextBox_Monthly_Dues_PSM.Text = CStr(CDec(dt_preference.Rows(0)("Monthly_Dues")))
                        End If
                    Case False
                        TextBox_Monthly_Dues_FA.Enabled = False
                        TextBox_Monthly_Dues_FA.Text = String.Empty
                        TextBox_Monthly_Dues_PSM.Enabled = False
                        TextBox_Monthly_Dues_PSM.Text = String.Empty
                        RadioButton_Monthly_Dues_FA.Checked = False
                        RadioButton_Monthly_Dues_PSM.Checked = False
                        RadioButton_Monthly_Dues_FA.Enabled = False
                        RadioButton_Monthly_Dues_PSM.Enabled = False
                End Select
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " " & "Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt_preference.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reacts to the water checkbox. It tests for an empty result with Rows.Count rather than for a
    ''' null column, so a missing preference row just enables or disables the boxes, empty, instead
    ''' of throwing.
    ''' </summary>
    Private Sub CheckBox_Water_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Water.CheckedChanged
        Me.Cursor = Cursors.WaitCursor
        Dim dt_preference As New DataTable
        Try
            If connection.State = 0 Then connection.Open()
            LoadDB("Select * from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_preference, connection)
            If dt_preference.Rows.Count = 0 Then
                Select Case CheckBox_Water.Checked
                    Case True
                        TextBox_Water_Rate.Enabled = True
                        TextBox_Water_Minimum.Enabled = True
                        TextBox_Water_Connection.Enabled = True
                        TextBox_Water_Rate.Text = String.Empty
                        TextBox_Water_Minimum.Text = String.Empty
                        TextBox_Water_Connection.Text = String.Empty
                    Case False
                        TextBox_Water_Rate.Enabled = False
                        TextBox_Water_Minimum.Enabled = False
                        TextBox_Water_Connection.Enabled = False
                        TextBox_Water_Rate.Text = String.Empty
                        TextBox_Water_Minimum.Text = String.Empty
                        TextBox_Water_Connection.Text = String.Empty
                End Select
            Else
                Select Case CheckBox_Water.Checked
                    Case True
                        TextBox_Water_Rate.Enabled = True
                        TextBox_Water_Minimum.Enabled = True
                        TextBox_Water_Connection.Enabled = True
                        ' A null Water_Rate is treated as nothing saved for all three fields. The
                        ' other two columns are not tested for null, so a null Water_Minimum or
                        ' Water_Connection_Fee next to a saved rate makes CDec throw, and the
                        ' message box appears.
                        If IsDBNull(dt_preference.Rows(0)("Water_Rate")) Then
                            TextBox_Water_Rate.Text = String.Empty
                            TextBox_Water_Minimum.Text = String.Empty
                            TextBox_Water_Connection.Text = String.Empty
                        Else
                            ' A stored zero is shown as an empty box: with Water_Rate 0 and
                            ' Water_Minimum 25, the rate box stays blank and the minimum box shows
                            ' its stored value.
                            If CDec(dt_preference.Rows(0)("Water_Rate")) = 0 Then
                                TextBox_Water_Rate.Text = String.Empty
                            Else
                                TextBox_Water_Rate.Text = dt_preference.Rows(0)("Water_Rate").ToString
                            End If
                            If CDec(dt_preference.Rows(0)("Water_Minimum")) = 0 Then
                                TextBox_Water_Minimum.Text = String.Empty
                            Else
                                TextBox_Water_Minimum.Text = dt_preference.Rows(0)("Water_Minimum").ToString
                            End If
                            If CDec(dt_preference.Rows(0)("Water_Connection_Fee")) = 0 Then
                                TextBox_Water_Connection.Text = String.Empty
                            Else
                                TextBox_Water_Connection.Text = dt_preference.Rows(0)("Water_Connection_Fee").ToString
                            End If
                        End If

                    ' Unchecking disables and clears all three boxes whether or not a row exists.
                    Case False
                        TextBox_Water_Rate.Enabled = False
                        TextBox_Water_Minimum.Enabled = False
                        TextBox_Water_Connection.Enabled = False
                        TextBox_Water_Rate.Text = String.Empty
                        TextBox_Water_Minimum.Text = String.Empty
                        TextBox_Water_Connection.Text = String.Empty
                End Select
            End If
        Catch ex As Exception
            ' Same error path as the other handlers: the cursor is reset before Exit Sub, and
            ' Finally disposes the table and closes the connection.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " " & "Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt_preference.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Electricity counterpart of the water handler, with the same structure over the
    ''' Electricity_Rate, Electricity_Minimum and Electricity_Connection_Fee columns.
    ''' </summary>
    Private Sub CheckBox_Electricity_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Electricity.CheckedChanged
        Me.Cursor = Cursors.WaitCursor
        Dim dt_preference As New DataTable
        Try
            If connection.State = 0 Then connection.Open()
            LoadDB("select * from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_preference, connection)
            If dt_preference.Rows.Count = 0 Then
                Select Case CheckBox_Electricity.Checked
                    Case True
                        TextBox_Electricity_Rate.Enabled = True
                        TextBox_Electricity_Minimum.Enabled = True
                        TextBox_Electricity_Connection.Enabled = True
                        TextBox_Electricity_Rate.Text = String.Empty
                        TextBox_Electricity_Minimum.Text = String.Empty
                        TextBox_Electricity_Connection.Text = String.Empty
                    Case False
                        TextBox_Electricity_Rate.Enabled = False
                        TextBox_Electricity_Minimum.Enabled = False
                        TextBox_Electricity_Connection.Enabled = False
                        TextBox_Electricity_Rate.Text = String.Empty
                        TextBox_Electricity_Minimum.Text = String.Empty
                        TextBox_Electricity_Connection.Text = String.Empty
                End Select
            Else
                Select Case CheckBox_Electricity.Checked
                    Case True
                        TextBox_Electricity_Rate.Enabled = True
                        TextBox_Electricity_Minimum.Enabled = True
                        TextBox_Electricity_Connection.Enabled = True
                        ' As with water, only the rate column is tested for null, and zero amounts
                        ' are shown as blank boxes.
                        If IsDBNull(dt_preference.Rows(0)("Electricity_Rate")) Then
                            TextBox_Electricity_Rate.Text = String.Empty
                            TextBox_Electricity_Minimum.Text = String.Empty
                            TextBox_Electricity_Connection.Text = String.Empty
                        Else
                            If CDec(dt_preference.Rows(0)("Electricity_Rate")) = 0 Then
                                TextBox_Electricity_Rate.Text = String.Empty
                            Else
                                TextBox_Electricity_Rate.Text = dt_preference.Rows(0)("Electricity_Rate").ToString
                            End If
                            If CDec(dt_preference.Rows(0)("Electricity_Minimum")) = 0 Then
                                TextBox_Electricity_Minimum.Text = String.Empty
                            Else
                                TextBox_Electricity_Minimum.Text = dt_preference.Rows(0)("Electricity_Minimum").ToString
                            End If
                            If CDec(dt_preference.Rows(0)("Electricity_Connection_Fee")) = 0 Then
                                TextBox_Electricity_Connection.Text = String.Empty
                            Else
                                TextBox_Electricity_Connection.Text = dt_preference.Rows(0)("Electricity_Connection_Fee").ToString
                            End If
                        End If

                    Case False
                        TextBox_Electricity_Rate.Enabled = False
                        TextBox_Electricity_Minimum.Enabled = False
                        TextBox_Electricity_Connection.Enabled = False
                        TextBox_Electricity_Rate.Text = String.Empty
                        TextBox_Electricity_Minimum.Text = String.Empty
                        TextBox_Electricity_Connection.Text = String.Empty
                End Select
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " " & "Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt_preference.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

End Class
