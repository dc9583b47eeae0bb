' Keeps the fee inputs on the preferences form in step with their checkboxes, and creates unit
' records for an account in the background. Each checkbox handler opens the shared connection,
' loads the TableName2 row whose KB_ID matches My.Settings.KB_ID, and fills the matching text
' boxes and radio buttons from that row, or leaves them blank when the row or fee is missing. Its
' Finally block disposes the table and closes the connection. BackgroundWorker1_DoWork inserts
' units 1 to 100 on its own connection and reaches every control through Invoke; its progress and
' completion handlers show the updating label and bar, then close the form and restart the
' application. BackgroundWorker2's handlers do the same but close the form without a restart.
Imports MySql.Data.MySqlClient

Partial Public Class preferences
    Inherits System.Windows.Forms.Form

    Private Sub CheckBox_Parking_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Parking.CheckedChanged

        ' Checked_Value is always True, so Case Checked_Value runs when the box is ticked and Case
        ' False when it is cleared.
        Dim Checked_Value As Boolean = True


        ' The wait cursor is reset on both exits: in the Catch before Exit Sub, and after the Try
        ' on success.
        Cursor = Cursors.WaitCursor


        Dim DataTable1 As New DataTable

        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            ' Only KB_ID is escaped and quoted; TableName2 is inserted as it stands. Only the
            ' first returned row is read below.
            LoadDB("Select * from " + TableName2 + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "'", DataTable1, connection)

            ' Comparing an Integer with Nothing compares it with 0, so this branch runs when the
            ' account has no row yet.
            If DataTable1.Rows.Count = Nothing Then

                Select Case CheckBox_Parking.Checked

                    Case Checked_Value
                        TextBox_Parking_Fee.Enabled = True
                        TextBox_Parking_Fee.Text = String.Empty

                    Case False
                        TextBox_Parking_Fee.Enabled = False
                        TextBox_Parking_Fee.Text = String.Empty

                End Select

            Else

                Select Case CheckBox_Parking.Checked
                    Case Checked_Value
                        TextBox_Parking_Fee.Enabled = True
                        ' A null fee and a stored fee of zero both show as an empty box, because
                        ' CDec of 0 equals Nothing, which is 0D for Decimal. A nonzero value such
                        ' as 12.5 is shown through ToString.
                        If IsDBNull(DataTable1.Rows(0).Item("Parking_Fee_Per_Vehicle")) Then
                            TextBox_Parking_Fee.Text = String.Empty
                        ElseIf CDec(DataTable1.Rows(0).Item("Parking_Fee_Per_Vehicle")) = Nothing Then
                            TextBox_Parking_Fee.Text = String.Empty
                        Else
                            TextBox_Parking_Fee.Text = DataTable1.Rows(0).Item("Parking_Fee_Per_Vehicle").ToString
                        End If


                    Case False
                        TextBox_Parking_Fee.Enabled = False
                        TextBox_Parking_Fee.Text = String.Empty

                End Select
            End If

        Catch ex As Exception

            ' Exit Sub skips the cursor reset after the Try, but Finally still runs, so the table
            ' is disposed and the connection is closed a second time; closing an already closed
            ' connection does nothing.
            Cursor = Cursors.Default

            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")


            connection.Close()

            Exit Sub
        Finally
            DataTable1.Dispose()
            connection.Close()
        End Try

        Cursor = Cursors.Default

    End Sub

    Private Sub CheckBox_Membership_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Membership.CheckedChanged
        Dim Checked_Value As Boolean = True

        Cursor = Cursors.WaitCursor


        Dim DataTable1 As New DataTable

        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            ' Same lookup as the parking handler: the first row of TableName2 for this KB_ID.
            LoadDB("select * from " + TableName2 + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "'", DataTable1, connection)

            ' With no KB_ID row, the controls are set the same way as for a null fee.
            If DataTable1.Rows.Count = 0 OrElse IsDBNull(DataTable1.Rows(0).Item("Membership_Fee")) Then

                Select Case CheckBox_Membership.Checked

                    Case Checked_Value
                        TextBox_Membership_FA.Enabled = True
                        TextBox_Membership_FA.Text = String.Empty

                        TextBox_Membership_PSM.Enabled = True
                        TextBox_Membership_PSM.Text = String.Empty

                        ' With no stored fee, ticking the box defaults to the FA option.
                        RadioButton_Membership_FA.Checked = True
                        RadioButton_Membership_PSM.Checked = False
                        RadioButton_Membership_FA.Enabled = True
                        RadioButton_Membership_PSM.Enabled = True

                    Case False
                        TextBox_Membership_FA.Enabled = False
                        TextBox_Membership_FA.Text = String.Empty

                        TextBox_Membership_PSM.Enabled = False
                        TextBox_Membership_PSM.Text = String.Empty

                        RadioButton_Membership_FA.Checked = False
                        RadioButton_Membership_PSM.Checked = False

                End Select

            Else

                Select Case CheckBox_Membership.Checked

                    Case Checked_Value
                        RadioButton_Membership_FA.Enabled = True
                        RadioButton_Membership_PSM.Enabled = True

                        ' Only the exact text Yes selects FA. Any other value, including null
                        ' (whose ToString is empty), selects PSM. The fee goes only into the
                        ' chosen option's box, and the other box keeps its current text.
                        If DataTable1.Rows(0).Item("Membership_Fixed_Amount").ToString = "Yes" Then
                            RadioButton_Membership_FA.Checked = True
                            ' The Decimal is turned back into text by the implicit conversion to
                            ' String, so it appears in the current culture's number format.
                            TextBox_Membership_FA.Text = CDec(DataTable1.Rows(0).Item("Membership_Fee"))
                        Else
                            RadioButton_Membership_PSM.Checked = True
                            TextBox_Membership_PSM.Text = CDec(DataTable1.Rows(0).Item("Membership_Fee"))
                        End If

                    Case False
                        TextBox_Membership_FA.Enabled = False
                        TextBox_Membership_FA.Text = String.Empty

                        TextBox_Membership_PSM.Enabled = False
                        TextBox_Membership_PSM.Text = String.Empty

                        RadioButton_Membership_FA.Checked = False
                        ' Assigning Nothing to a Boolean property sets it to False, the same as
                        ' the FA line above.
                        RadioButton_Membership_PSM.Checked = Nothing

                        RadioButton_Membership_FA.Enabled = False
                        RadioButton_Membership_PSM.Enabled = False

                End Select
            End If

        Catch ex As Exception

            Cursor = Cursors.Default

            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")


            connection.Close()

            Exit Sub
        Finally
            DataTable1.Dispose()
            connection.Close()
        End Try

        Cursor = Cursors.Default

    End Sub

    Private Sub CheckBox_Tenant_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_New_Tenant.CheckedChanged

        Dim Checked_Value As Boolean = True

        Cursor = Cursors.WaitCursor


        Dim DataTable1 As New DataTable

        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            LoadDB("select * from " + TableName2 + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "'", DataTable1, connection)

            ' Same structure as the membership handler: a missing row or a null New_Tenant_Fee
            ' clears both boxes. Unlike membership, clearing the checkbox here also disables both
            ' radio buttons.
            If DataTable1.Rows.Count = 0 OrElse IsDBNull(DataTable1.Rows(0).Item("New_Tenant_Fee")) Then

                Select Case CheckBox_New_Tenant.Checked

                    Case Checked_Value
                        TextBox_New_Tenant_FA.Enabled = True
                        TextBox_New_Tenant_FA.Text = String.Empty


                        TextBox_New_Tenant_PSM.Enabled = True
                        TextBox_New_Tenant_PSM.Text = String.Empty

                        RadioButton_New_Tenant_FA.Checked = True
                        RadioButton_New_Tenant_PSM.Checked = False
                        RadioButton_New_Tenant_FA.Enabled = True
                        RadioButton_New_Tenant_PSM.Enabled = True

                    Case False
                        TextBox_New_Tenant_FA.Enabled = False
                        TextBox_New_Tenant_FA.Text = String.Empty

                        TextBox_New_Tenant_PSM.Enabled = False
                        TextBox_New_Tenant_PSM.Text = String.Empty

                        RadioButton_New_Tenant_FA.Checked = False
                        RadioButton_New_Tenant_PSM.Checked = False
                        RadioButton_New_Tenant_FA.Enabled = False
                        RadioButton_New_Tenant_PSM.Enabled = False

                End Select

            Else

                Select Case CheckBox_New_Tenant.Checked

                    Case Checked_Value
                        RadioButton_New_Tenant_FA.Enabled = True
                        RadioButton_New_Tenant_PSM.Enabled = True

                        ' New_Tenant_Fixed_Amount equal to Yes selects FA; anything else selects
                        ' PSM, and only that option's box receives the fee.
                        If DataTable1.Rows(0).Item("New_Tenant_Fixed_Amount").ToString = "Yes" Then
                            RadioButton_New_Tenant_FA.Checked = True
                            TextBox_New_Tenant_FA.Text = CDec(DataTable1.Rows(0).Item("New_Tenant_Fee"))
                        Else
                            RadioButton_New_Tenant_PSM.Checked = True
                            TextBox_New_Tenant_PSM.Text = CDec(DataTable1.Rows(0).Item("New_Tenant_Fee"))
                        End If

                    Case False
                        TextBox_New_Tenant_FA.Enabled = False
                        TextBox_New_Tenant_FA.Text = String.Empty

                        TextBox_New_Tenant_PSM.Enabled = False
                        TextBox_New_Tenant_PSM.Text = String.Empty

                        RadioButton_New_Tenant_FA.Checked = False
                        RadioButton_New_Tenant_PSM.Checked = Nothing

                        RadioButton_New_Tenant_FA.Enabled = False
                        RadioButton_New_Tenant_PSM.Enabled = False

                End Select
            End If

        Catch ex As Exception
            Cursor = Cursors.Default

            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")

            connection.Close()

            Exit Sub
        Finally
            DataTable1.Dispose()
            connection.Close()
        End Try

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs on the UI thread for each ReportProgress call from the first worker. It only reveals
    ''' the label and bar; the bar's value is set from DoWork through Invoke.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        Label_Updating.Visible = True
        ProgressBar1.Visible = True
    End Sub

    ''' <summary>
    ''' Runs on the UI thread once DoWork returns. It closes the shared connection if it is open,
    ''' reports success, and closes the form before Application.Restart ends and relaunches the
    ''' process, so the saved preferences are read again at startup.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Label_Updating.Visible = False
        If connection.State = ConnectionState.Open Then connection.Close()
        MsgBox("Preferences saved successfully. AlbeLia® will restart to implement the informations that you have just provided.", MsgBoxStyle.Information, "AlbeLia®")
        Close()
        Application.Restart()
    End Sub

    Private Sub BackgroundWorker2_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker2.ProgressChanged
        Label_Updating.Visible = True
        ProgressBar1.Visible = True
    End Sub

    ''' <summary>
    ''' Same as the first worker's completion, but without a restart, so the form simply closes.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        Label_Updating.Visible = False
        If connection.State = ConnectionState.Open Then connection.Close()
        MsgBox("Preferences updated successfully.", MsgBoxStyle.Information, "AlbeLia®")
        Close()
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' A connection of its own: the click that started this closes the shared one as soon as it returns.
        Dim connection As New MySqlConnection(DB_Path)

        ' DoWork runs off the UI thread, so every form or control property is read or set through
        ' Invoke, which waits until the UI thread has run the delegate.
        Invoke(Sub() Cursor = Cursors.WaitCursor)

        Try


            If connection.State = ConnectionState.Closed Then connection.Open()

            ' Creates units 1 through 100 for this KB_ID, one row in TableName5 and one in
            ' TableName6 per unit: 200 inserts in all, on this worker's own connection.
            For Unit_Number As Integer = 1 To 100

                BackgroundWorker1.ReportProgress(Unit_Number)

                ' Unit_Number / 100 * 100 is Double arithmetic that CInt rounds back, so it equals
                ' Unit_Number. For example, unit 37 gives 0.37 * 100, which rounds to 37, and the
                ' last unit gives 100.
                Dim ProgressBar1Value As Integer = CInt(Unit_Number / 100 * 100)

                Invoke(Sub() ProgressBar1.Value = ProgressBar1Value)

                ' Unit_Number is written as a quoted string, for example '7', alongside the
                ' escaped KB_ID.
                ExecuteNonQuery("insert into " + TableName5 + " (KB_ID,Unit_Number) values ('" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "','" + CStr(Unit_Number) + "')", connection)

                ExecuteNonQuery("insert into " + TableName6 + " (KB_ID,Unit_Number) values ('" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "','" + CStr(Unit_Number) + "')", connection)

            Next

            ' Log is called before the insert below, which reads TextBox_Log's text through Invoke
            ' and stores it with a MySQL-style yyyy-MM-dd HH:mm:ss timestamp.
            Log("Maximum number of units up to 100 were generated for trial account.")


            'Save Activity Logs
            ExecuteNonQuery("insert into " + TableName4 + " (KB_ID, Log_Date, Log) values ('" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "','" + Date.Now.ToString("yyyy-MM-dd HH:mm:ss") + "','" + MySqlHelper.EscapeString(Invoke(Function() TextBox_Log.Text)) + "')", connection)

            ' The box is cleared only after the log insert succeeds; if any insert fails, its text
            ' stays in place.
            Invoke(Sub() TextBox_Log.Clear())

            Invoke(Sub() Label_Connecting.Visible = False)

            Invoke(Sub() Cursor = Cursors.Default)

        Catch ex As Exception

            ' The error is shown through Invoke, so the message box runs on the UI thread and the
            ' worker waits until it is dismissed; Finally then closes the connection again.
            Invoke(Sub() Cursor = Cursors.Default)

            Invoke(Sub() MsgBox(ex.Message + " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®"))


            connection.Close()

            Exit Sub
        Finally
            connection.Close()
        End Try

        ' Reached only on success. The cursor was already reset inside the Try, so this repeats
        ' it.
        Invoke(Sub() Cursor = Cursors.Default)

    End Sub

End Class
