Public NotInheritable Class SplashScreen1
    Public Property DateTimePicker1111
    ''' <summary>
    ''' Setting Handled to True swallows the key, so only digits and control characters such as
    ''' Backspace or clipboard shortcuts reach the box; the captcha it is compared with is all
    ''' digits.
    ''' </summary>
    Private Sub Textbox_Captcha_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Captcha.KeyPress
        'restrict keycharacter types for this control
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar))
    End Sub
    ''' <summary>
    ''' Keystroke filtering does not cover text that arrives by paste, so when focus leaves the box
    ''' any apostrophes are stripped from what was entered.
    ''' </summary>
    Private Sub TextBox_Captcha_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox_Captcha.Validating
        'disable invalid characters for this control
        TextBox_Captcha.Text = TextBox_Captcha.Text.Replace("'", "")
    End Sub
    ''' <summary>
    ''' Only numeric characters and the characters for the Back and Delete keys pass; anything else
    ''' is swallowed by setting Handled, matching the digit-only passwords that
    ''' Button_Random_PW_Click generates.
    ''' </summary>
    Private Sub TextBox_KB_Password_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_KB_Password.KeyPress
        'restrict keycharacter types for this control
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or e.KeyChar = Chr(Keys.Back) Or e.KeyChar = Chr(Keys.Delete))
    End Sub
    ''' <summary>
    ''' Runs when focus leaves the box and strips apostrophes that a paste could have inserted past
    ''' the keystroke filter; Button_EnterKB_Click still refuses any password containing one.
    ''' </summary>
    Private Sub TextBox_KB_Password_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox_KB_Password.Validating
        'disable invalid characters for this control
        TextBox_KB_Password.Text = TextBox_KB_Password.Text.Replace("'", "")
    End Sub
    Public secret As String
    Delegate Sub dLogger(ByVal str As String)
    ''' <summary>
    ''' Appends a line to TextBox_Log from any thread: a worker thread cannot touch the control
    ''' directly, so the call is wrapped in a dLogger delegate and re-run on the control's UI
    ''' thread, where InvokeRequired is False and the Else branch does the work.
    ''' </summary>
    Private Sub Log(ByVal str As String)
        If TextBox_Log.InvokeRequired Then
            Dim d As New dLogger(AddressOf Log)
            ' Invoke blocks the calling thread until the UI thread has finished appending the
            ' line.
            TextBox_Log.Invoke(d, New Object() {str})
        Else
            TextBox_Log.AppendText(str + vbNewLine)
            ' A zero-length selection at the last character moves the caret to the end, so
            ' ScrollToCaret keeps the newest line in view.
            TextBox_Log.Select(TextBox_Log.TextLength - 1, 0)
            TextBox_Log.ScrollToCaret()
        End If
    End Sub

    'runs a query with parameter values (@p0, @p1, ...) and loads the result into the table
    Private Sub LoadDBSafe(ByVal query As String, ByVal table As DataTable, ByVal ParamArray values() As Object)
        ' The caller must already have opened the shared connection; this helper neither opens nor
        ' closes it and disposes only the command and the reader. Callers concatenate the table
        ' name into the text, while the values they pass travel as parameters.
        Using command As IDbCommand = connection.CreateCommand()
            command.CommandText = query
            AddParameters(command, values)
            Using reader As IDataReader = command.ExecuteReader()
                ' DataTable.Load adds rows to whatever the table already holds, so each caller
                ' passes a new empty table and reads Rows.Count or Rows(0) afterwards.
                table.Load(reader)
            End Using
        End Using
    End Sub

    'runs a statement with parameter values (@p0, @p1, ...)
    Private Sub ExecuteNonQuerySafe(ByVal query As String, ByVal ParamArray values() As Object)
        ' Same contract as LoadDBSafe: the connection must be open. The affected-row count from
        ' ExecuteNonQuery is discarded, so an update that matches no row passes silently.
        Using command As IDbCommand = connection.CreateCommand()
            command.CommandText = query
            AddParameters(command, values)
            command.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Sub AddParameters(ByVal command As IDbCommand, ByVal values() As Object)
        For index As Integer = 0 To values.Length - 1
            Dim parameter As IDbDataParameter = command.CreateParameter()
            parameter.ParameterName = "@p" & index
            parameter.Value = values(index)
            command.Parameters.Add(parameter)
        Next
    End Sub

    'cryptographically strong random number, minValue inclusive, maxValue exclusive
    Private Shared Function SecureNext(ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
        ' Widened to Long so that even the span from Integer.MinValue to Integer.MaxValue cannot
        ' overflow. maxValue must exceed minValue: with equal values the range is zero and the Mod
        ' below throws.
        Dim range As Long = CLng(maxValue) - minValue
        ' This is the largest multiple of range not above 2^32, and drawing only below it makes
        ' every remainder equally likely. For SecureNext(1, 999999) the range is 999998,
        ' 4294967296 Mod 999998 is 975884, and the limit is 4293991412.
        Dim limit As Long = 4294967296L - (4294967296L Mod range)
        Dim bytes(3) As Byte
        Dim value As Long
        Using generator As New System.Security.Cryptography.RNGCryptoServiceProvider()
            ' Draws four cryptographic random bytes as an unsigned 32-bit value and redraws
            ' whenever the value lands at or above the limit. For the password range that happens
            ' on fewer than one draw in four thousand.
            Do
                generator.GetBytes(bytes)
                value = BitConverter.ToUInt32(bytes, 0)
            Loop While value >= limit
        End Using
        ' Reduces the accepted value into 0 to range minus one and shifts it by minValue, so
        ' SecureNext(1, 999999) returns 1 to 999998. An accepted value of 1999998 leaves remainder
        ' 2 and returns 3.
        Return CInt(minValue + value Mod range)
    End Function

    ''' <summary>
    ''' Sizes the form, lays out the controls by arithmetic on their current widths and heights,
    ''' then prepares the first captcha so the form opens on the captcha step.
    ''' </summary>
    Private Sub SplashScreen1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'size of the pop-up form
        Me.Size = New Size(688, 430)

        'location of buttons and other objects inside this form
        Label_Close.Location = New Point(648, 2)
        ' Horizontal centring is half the form width minus half the control width, so on the
        ' 688-wide form a 200-wide control starts at 344 - 100 = 244. The / operator yields a
        ' Double, which is converted implicitly to the Integer that Point needs.
        Label_Albelia.Location = New Point((Me.Width / 2) - (Label_Albelia.Width / 2), 5)
        Button_Subscribe.Location = New Point((Me.Width / 2) - (Button_Subscribe.Width / 2), Label_Albelia.Height + 10)
        ' The captcha row is centred on the answer box. The picture sits to its left and the check
        ' button to its right, each with a 2-pixel gap, and the refresh button is centred under
        ' the picture. The two labels go 15 pixels above, aligned with the box and the picture.
        PictureBox_Captcha.Location = New Point((Me.Width / 2) - TextBox_Captcha.Width / 2 - PictureBox_Captcha.Width - 2, 355)
        TextBox_Captcha.Location = New Point((Me.Width / 2) - (TextBox_Captcha.Width / 2), 355)
        Button_Captcha.Location = New Point((Me.Width / 2) + (TextBox_Captcha.Width / 2) + 2, 355)
        Button_Captcha_Refresh.Location = New Point(PictureBox_Captcha.Location.X + (PictureBox_Captcha.Width / 2) - (Button_Captcha_Refresh.Width / 2), 397)
        Label_Type_Captcha.Location = New Point(TextBox_Captcha.Location.X, TextBox_Captcha.Location.Y - 15)
        Label_Captcha.Location = New Point(PictureBox_Captcha.Location.X, Label_Type_Captcha.Location.Y)

        ' The email box and Verify button are centred as one group: their combined width plus the
        ' 2-pixel gap is halved and subtracted from the middle, and the button follows the box at
        ' the same height.
        TextBox_Enter_Email.Location = New Point((Me.Width / 2) - ((TextBox_Enter_Email.Width + Button_Verify.Width + 2) / 2), 300)
        Button_Verify.Location = New Point(TextBox_Enter_Email.Location.X + TextBox_Enter_Email.Width + 2, 300)
        Label_Login_Enter_Email.Location = New Point(TextBox_Enter_Email.Location.X, 285)

        ' The password row follows the captcha row's pattern at height 300, the same height as the
        ' email row, so the two rows share one place on the form.
        Label_KB_Password.Location = New Point((Me.Width / 2) - (TextBox_KB_Password.Width / 2) - Label_KB_Password.Width - 2, 300)
        TextBox_KB_Password.Location = New Point((Me.Width / 2) - (TextBox_KB_Password.Width / 2), 300)
        Button_EnterKB.Location = New Point((Me.Width / 2) + (TextBox_KB_Password.Width / 2) + 2, 300)
        ' Forgot sits 26 pixels below the password box, aligned with its left edge.
        Button_Forgot.Location = New Point(TextBox_KB_Password.Location.X, TextBox_KB_Password.Location.Y + 26)

        ' The two checkboxes are right-aligned with the password box's right edge, the second
        ' stacked directly under the first.
        CheckBox_Show.Location = New Point(Button_Forgot.Location.X + TextBox_KB_Password.Width - CheckBox_Show.Width, Button_Forgot.Location.Y)
        CheckBox_Remember.Location = New Point(CheckBox_Show.Location.X, CheckBox_Show.Location.Y + CheckBox_Show.Height)

        ' Pins the connecting notice 10 pixels in from the bottom-right corner of the form.
        Label_Connecting.Location = New Point(Me.Width - Label_Connecting.Width - 10, Me.Height - Label_Connecting.Height - 10)

        Label_Email_Us.Location = New Point(2, 2)

        ' Order matters: the random captcha text must exist before GenerateCaptcha renders
        ' TextBox_Captcha_Random into the picture.
        Button_Random_Captch_Click(sender, e)
        GenerateCaptcha()
        ' Makes Enter press the captcha check button; later steps reassign AcceptButton when they
        ' reveal their own button.
        If Button_Captcha.Visible Then
            Me.AcceptButton = Button_Captcha
        End If
    End Sub
    ''' <summary>
    ''' Renders the current TextBox_Captcha_Random text into the picture box at the box's own size.
    ''' If rendering throws, the assignment never happens, the old image stays, and the user sees
    ''' the error text.
    ''' </summary>
    Private Sub GenerateCaptcha()
        Me.Cursor = Cursors.WaitCursor
        Try
            PictureBox_Captcha.Image =
                ConvertTextToImage(TextBox_Captcha_Random.Text, "Courier New", 25, Color.White,
                Color.Violet, PictureBox_Captcha.Width, PictureBox_Captcha.Height)
        Catch ex As Exception
            ' Restored before the message box so the dialog does not appear under a wait cursor;
            ' the reset after the Try covers the success path.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Draws a new six-digit value, renders it, and selects the answer box so a retyped answer
    ''' replaces the old one.
    ''' </summary>
    Private Sub Button_Captcha_Refresh_Click(sender As Object, e As EventArgs) Handles Button_Captcha_Refresh.Click
        Button_Random_Captch_Click(sender, e)
        GenerateCaptcha()
        TextBox_Captcha.SelectAll()
        TextBox_Captcha.Focus()
    End Sub
    Private Sub Button_Captcha_Click(sender As Object, e As EventArgs) Handles Button_Captcha.Click
        Me.Cursor = Cursors.WaitCursor
        ' The typed answer and the generated value are compared as exact strings; there is no
        ' trimming and no numeric comparison.
        If TextBox_Captcha.Text = TextBox_Captcha_Random.Text Then
            Label_Login_Enter_Email.Visible = True
            TextBox_Enter_Email.Visible = True
            Button_Verify.Visible = True
            TextBox_Enter_Email.Enabled = True
            Button_Verify.Enabled = True
            Captcha_hide()
            TextBox_Enter_Email.Focus()
            If Button_Verify.Visible Then
                Me.AcceptButton = Button_Verify
            End If
            ' Prefills the email that Button_EnterKB_Click saved when Remember was ticked at the
            ' last accepted sign-in.
            If My.Settings.Remember = "Yes" Then
                TextBox_Enter_Email.Text = My.Settings.User_Name
            End If
        Else
            ' On a mismatch the same captcha stays in place, and the selected answer lets the user
            ' simply retype.
            Me.Cursor = Cursors.Default
            MsgBox("Captcha Incorrect", MsgBoxStyle.Exclamation, "AlbeLia®")
            TextBox_Captcha.SelectAll()
            TextBox_Captcha.Focus()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills Textbox_Transaction_Reference_Number with a nine-digit reference number. If a row for
    ''' the KB_ID stored in My.Settings already has that number, the handler calls itself to draw
    ''' again until no row matches.
    ''' </summary>
    Private Sub Button_Random_Click(sender As Object, e As EventArgs) Handles Button_Random.Click
        Me.Cursor = Cursors.WaitCursor

        Try
            Dim newRandom As System.Random = New System.Random()
            ' Random.Next excludes its upper bound, so the draw is 1 to 999999998; a draw of 4821
            ' is zero-padded on the left to 000004821.
            Dim string_KB_ID As String = newRandom.Next(1, 999999999).ToString()

            'Add leading and/or tailing zero to obtain a 9-digit number
            If string_KB_ID.Length() < 9 Then string_KB_ID = string_KB_ID.PadLeft(9, "0").PadRight(9, "0")

            'Update textbox
            Textbox_Transaction_Reference_Number.Text = string_KB_ID
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
        End Try

        Dim dt_verify As New DataTable
        'Check if this random number already exist in the table(transaction reference number), if yes, randomize again until expected result is obtained.
        Try
            ' A nested call from the retry below finds the connection already open, uses it and
            ' closes it in its own Finally; the outer Finally then sees it closed and does
            ' nothing.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' Looks for an existing row with this reference number under the KB_ID saved in
            ' My.Settings by the verify step.
            LoadDBSafe("select Transaction_Reference_Number from " & TableName & " where KB_ID=@p0 and Transaction_Reference_Number=@p1", dt_verify, My.Settings.KB_ID, Textbox_Transaction_Reference_Number.Text)

            If dt_verify.Rows.Count > 0 Then
                ' Each retry runs the whole handler again with its own draw and its own query, and
                ' only the innermost call with no collision ends the chain.
                Button_Random_Click(sender, e)
            End If
            ' Leaves the Try for the label that restores the cursor; the Finally block still runs
            ' first, disposing the table and closing the connection.
            GoTo 1
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            ' On failure the Catch restores the cursor itself, and the Return skips the label; the
            ' Finally still runs.
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
            Return
        Finally
            dt_verify.Dispose()
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
        End Try
1:      Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Checks the email format, confirms the client version against the database, then looks up the
    ''' account by email and arranges the form by its status. Active or trial accounts with days
    ''' left get the password step, expired or suspended ones get the renew or subscribe button, and
    ''' an unknown email opens EmailEntered and returns to the captcha step.
    ''' </summary>
    Private Sub Button_Verify_Click(sender As Object, e As EventArgs) Handles Button_Verify.Click
        Me.Cursor = Cursors.WaitCursor

        Label_Connecting.Visible = True

        ' The trimmed input must be a local part of word characters, hyphens or dots, then @, then
        ' either dotted labels ending in a suffix of 2 to 4 letters or a bracketed numeric address
        ' ending in 1 to 3 digits.
        Dim reg = New System.Text.RegularExpressions.Regex("^([\w-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([\w-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$")
        If reg.IsMatch(TextBox_Enter_Email.Text.Trim()) = False Then
            Me.Cursor = Cursors.Default
            MsgBox("Invalid Email Address.", vbInformation, "AlbeLia®")
            TextBox_Enter_Email.SelectAll()
            TextBox_Enter_Email.Focus()
            ' A bad address locks the email row and puts the user back on the captcha step with
            ' the answer box cleared, so the captcha must be passed again before another attempt.
            TextBox_Enter_Email.Enabled = False
            Button_Verify.Enabled = False
            GenerateCaptcha()
            Captcha_show()
            TextBox_Captcha.Clear()
            Return
        End If

        Dim dt1 As New DataTable
        Dim dt_verify As New DataTable
        Dim dt13 As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' Reads the version tagged release_owner. When no row comes back, Rows(0) throws and
            ' the Catch reports the error, so sign-in cannot proceed without this row.
            LoadDB("select KB_Version from " & TableName7 & " where status='release_owner'", dt1, connection)
            ' Only the exact value KB03 lets sign-in continue; any other value goes to the update
            ' notice and ends the application.
            If dt1.Rows(0)("KB_Version").ToString = "KB03" Then
                ' Only the first matching row is used below, and its status column drives every
                ' branch.
                LoadDBSafe("select * from " & TableName3 & " where email_address=@p0", dt_verify, TextBox_Enter_Email.Text)
                If dt_verify.Rows.Count > 0 Then
                    ' The status is kept in a textbox because Button_EnterKB_Click reads
                    ' TextBox_Status.Text later to decide which form to open after the password is
                    ' accepted.
                    TextBox_Status.Text = dt_verify.Rows(0)("status").ToString()

                    'Checking account status begins here.
                    Select Case dt_verify.Rows(0)("status").ToString()
                        ' Paying statuses are split again below. Every other status, including any
                        ' value without a case of its own, falls to the trial branch.
                        Case "ACTIVE", "SUSPENDED" 'paying account
                            Select Case dt_verify.Rows(0)("status").ToString()
                                Case "ACTIVE" 'paying account
                                    Label_Account_Status.Visible = True
                                    Label_KB_Email_Status_Actual.Visible = True
                                    Label_KB_Email_Status_Actual.ForeColor = Color.Green
                                    Label_KB_Email_Status_Actual.Text = dt_verify.Rows(0)("email_address").ToString() & " ---> " & dt_verify.Rows(0)("status").ToString()
                                    Label_KB_Account.Visible = True
                                    Label_KB_Account_Actual.Visible = True
                                    Label_KB_Account_Actual.Text = dt_verify.Rows(0)("KB_ID").ToString()
                                    ' Button_EnterKB_Click later reads and updates rows by
                                    ' My.Settings.KB_ID, so saving the ID here is what ties the
                                    ' password step to this account.
                                    My.Settings.KB_ID = dt_verify.Rows(0)("KB_ID").ToString()
                                    My.Settings.E_mail = dt_verify.Rows(0)("email_address").ToString()
                                    My.Settings.Save()
                                    Label_Days_Remain.Visible = True
                                    Label_Days_Remain_Actual.Visible = True
                                    Label_Email_Us.Visible = True

                                    ' Days left count from the last status change. With 30 days
                                    ' credited and a status_update_time 12 days and some hours
                                    ' ago, Days gives 12 and 18 remain; TimeSpan.Days drops
                                    ' partial days, so the count falls only at each full 24 hours.
                                    Dim int_days_credited As Int32 = dt_verify.Rows(0)("total_days_credited")
                                    Dim int_days As Int32 = DateTime.Now.Subtract(dt_verify.Rows(0)("status_update_time")).Days
                                    Dim int_days_remain As Int32 = int_days_credited - int_days
                                    Label_Days_Remain_Actual.Text = int_days_remain
                                    ' A positive balance moves on to the password step; zero or
                                    ' less is shown as suspended and written back as suspended.
                                    If int_days_remain > 0 Then
                                        Button_Subscribe.Visible = False
                                        Show_password()
                                        Captcha_hide()
                                        Button_Verify.Visible = False
                                        TextBox_Enter_Email.Visible = False
                                        Label_Login_Enter_Email.Visible = False
                                    Else
                                        Button_Subscribe.Text = "RENEW SUBSCRIPTION"
                                        Button_Subscribe.Visible = True
                                        Label_KB_Email_Status_Actual.ForeColor = Color.Red
                                        Label_KB_Email_Status_Actual.Text = dt_verify.Rows(0)("email_address").ToString() & " ---> SUSPENDED"
                                        Label_KB_Account_Actual.ForeColor = Color.Red
                                        Label_Days_Remain_Actual.ForeColor = Color.Red
                                        Label_Days_Remain_Actual.Text = "0"
                                        Captcha_hide()
                                        Button_Verify.Visible = False
                                        TextBox_Enter_Email.Visible = False
                                        Label_Login_Enter_Email.Visible = False
                                        Label_Email_Us.Visible = True
                                        ' Writes the suspension to the account row, so the next
                                        ' lookup of this email takes the SUSPENDED case directly;
                                        ' TextBox_Status keeps the value it was given above.
                                        ExecuteNonQuerySafe("update " & TableName3 & " Set status='SUSPENDED' where email_address=@p0", TextBox_Enter_Email.Text)
                                    End If
                                ' A suspended account is shown with zero days and the renew
                                ' button, and the password step is not offered.
                                Case "SUSPENDED" 'paying account but there is delay in payment, grace period
                                    Label_Account_Status.Visible = True
                                    Label_KB_Email_Status_Actual.Visible = True
                                    Label_KB_Email_Status_Actual.ForeColor = Color.Red
                                    Label_KB_Email_Status_Actual.Text = dt_verify.Rows(0)("email_address").ToString() & " ---> " & dt_verify.Rows(0)("status").ToString()
                                    Label_KB_Account.Visible = True
                                    Label_KB_Account_Actual.Visible = True
                                    Label_KB_Account_Actual.ForeColor = Color.Red
                                    Label_KB_Account_Actual.Text = dt_verify.Rows(0)("KB_ID").ToString()
                                    My.Settings.KB_ID = dt_verify.Rows(0)("KB_ID").ToString()
                                    My.Settings.E_mail = dt_verify.Rows(0)("email_address").ToString()
                                    My.Settings.Save()
                                    Label_Days_Remain.Visible = True
                                    Label_Days_Remain_Actual.Visible = True
                                    Label_Days_Remain_Actual.ForeColor = Color.Red
                                    Label_Days_Remain_Actual.Text = "0"
                                    Button_Subscribe.Text = "RENEW SUBSCRIPTION"
                                    Button_Subscribe.Visible = True
                                    Label_Email_Us.Visible = True
                                    Captcha_hide()
                                    Button_Verify.Visible = False
                                    TextBox_Enter_Email.Visible = False
                                    Label_Login_Enter_Email.Visible = False
                            End Select
                        ' Trial days count from trial_start_time rather than status_update_time.
                        ' Send_email_trial_account stores 183 in total_days_credited, so a trial
                        ' started 200 days ago gives 183 - 200 = -17 and takes the expired branch
                        ' below.
                        Case Else 'account is still on TRIAL-UNVERIFIED, TRIAL-VERIFIED, TRIAL-ACTIVE
                            If Not IsDBNull(dt_verify.Rows(0)("KB_ID").ToString()) Then
                                Label_KB_Account_Actual.Text = dt_verify.Rows(0)("KB_ID").ToString()
                                My.Settings.KB_ID = dt_verify.Rows(0)("KB_ID").ToString()
                                My.Settings.E_mail = dt_verify.Rows(0)("email_address").ToString()
                                My.Settings.Save()
                                Dim int_days_credited As Int32 = dt_verify.Rows(0)("total_days_credited")
                                Dim int_days As Int32 = DateTime.Now.Subtract(dt_verify.Rows(0)("trial_start_time")).Days
                                Dim int_days_remain As Int32 = int_days_credited - int_days
                                ' With days left, the three trial statuses differ only in colour,
                                ' in the remarks shown for TRIAL-UNVERIFIED, and in which of the
                                ' subscribe and email-us controls appear; a status matching none
                                ' of them changes nothing here.
                                If int_days_remain > 0 Then
                                    Select Case dt_verify.Rows(0)("status").ToString()
                                        ' Unverified means the emailed password has not been used
                                        ' yet; signing in with it through Button_EnterKB_Click
                                        ' promotes the account to TRIAL-VERIFIED.
                                        Case "TRIAL-UNVERIFIED" 'account is still on TRIAL-UNVERIFIED
                                            Label_Days_Remain_Actual.Text = int_days_remain
                                            Label_Account_Status.Visible = True
                                            Label_KB_Email_Status_Actual.Visible = True
                                            Label_KB_Email_Status_Actual.ForeColor = Color.Red
                                            Label_KB_Email_Status_Actual.Text = dt_verify.Rows(0)("email_address").ToString() & " ---> " & dt_verify.Rows(0)("status").ToString()
                                            Label_KB_Account.Visible = True
                                            Label_KB_Account_Actual.Visible = True
                                            Label_Days_Remain.Visible = True
                                            Label_Days_Remain_Actual.Visible = True
                                            Captcha_hide()
                                            Button_Verify.Visible = False
                                            TextBox_Enter_Email.Visible = False
                                            Label_Login_Enter_Email.Visible = False
                                            Show_password()
                                            Label_Remarks.Visible = True
                                            Label_Remarks.ForeColor = Color.Red
                                            Label_Remarks.Text = "Your account status is TRIAL-UNVERIFIED because you have not login yet, check the email that we" & vbCrLf &
                                                "sent to you, you can find your password there, or you may click the FORGOT PASSWORD button and" & vbCrLf &
                                                "we will email it again."
                                        Case "TRIAL-VERIFIED" 'account is still on TRIAL-VERIFIED
                                            Label_Days_Remain_Actual.Text = int_days_remain
                                            Label_Account_Status.Visible = True
                                            Label_KB_Email_Status_Actual.Visible = True
                                            Label_KB_Email_Status_Actual.ForeColor = Color.Green
                                            Label_KB_Email_Status_Actual.Text = dt_verify.Rows(0)("email_address").ToString() & " ---> " & dt_verify.Rows(0)("status").ToString()
                                            Label_KB_Account.Visible = True
                                            Label_KB_Account_Actual.Visible = True
                                            Label_Days_Remain.Visible = True
                                            Label_Days_Remain_Actual.Visible = True
                                            Captcha_hide()
                                            Button_Verify.Visible = False
                                            TextBox_Enter_Email.Visible = False
                                            Label_Login_Enter_Email.Visible = False
                                            Label_Email_Us.Visible = True
                                            Button_Subscribe.Visible = True
                                            Show_password()
                                        ' TRIAL-ACTIVE is set by Button_EnterKB_Click once a
                                        ' TRIAL-VERIFIED account has a subscription row with an
                                        ' account number.
                                        Case "TRIAL-ACTIVE" ' account is still on TRIAL-ACTIVE
                                            Label_Days_Remain_Actual.Text = int_days_remain
                                            Label_Account_Status.Visible = True
                                            Label_KB_Email_Status_Actual.Visible = True
                                            Label_KB_Email_Status_Actual.ForeColor = Color.Green
                                            Label_KB_Email_Status_Actual.Text = dt_verify.Rows(0)("email_address").ToString() & " ---> " & dt_verify.Rows(0)("status").ToString()
                                            Label_KB_Account.Visible = True
                                            Label_KB_Account_Actual.Visible = True
                                            Label_Days_Remain.Visible = True
                                            Label_Days_Remain_Actual.Visible = True
                                            Captcha_hide()
                                            Button_Verify.Visible = False
                                            TextBox_Enter_Email.Visible = False
                                            Label_Login_Enter_Email.Visible = False
                                            Button_Subscribe.Visible = True
                                            Label_Email_Us.Visible = True
                                            Show_password()
                                    End Select
                                Else
                                    ' An expired trial is shown as TRIAL-EXPIRED with zero days.
                                    ' Unlike the paying branch, nothing is written to the
                                    ' database, so the stored status stays as it was.
                                    Label_Account_Status.Visible = True
                                    Label_KB_Email_Status_Actual.Visible = True
                                    Label_KB_Email_Status_Actual.ForeColor = Color.Red
                                    Label_KB_Email_Status_Actual.Text = dt_verify.Rows(0)("email_address").ToString() & " ---> TRIAL-EXPIRED"
                                    Label_KB_Account.Visible = True
                                    Label_KB_Account_Actual.Visible = True
                                    Label_KB_Account_Actual.ForeColor = Color.Red
                                    Label_Days_Remain.Visible = True
                                    Label_Days_Remain_Actual.Visible = True
                                    Label_Days_Remain_Actual.ForeColor = Color.Red
                                    Label_Days_Remain_Actual.Text = "0"
                                    Label_Email_Us.Visible = True
                                    Button_Subscribe.Visible = True
                                    Button_Verify.Visible = False
                                    TextBox_Enter_Email.Visible = False
                                    Label_Login_Enter_Email.Visible = False
                                    Me.Cursor = Cursors.Default
                                    ' The cursor is reset before this message because the label
                                    ' that normally resets it is reached only after the Finally.
                                    MsgBox("Your 6-month free trial account has ended. Your data will remain in our cloud database. You may click the SUBSCRIBE NOW button to continue using AlbeLia®.", vbInformation, "AlbeLia®")
                                End If
                            End If
                    End Select
                    'Checking account status ends here.
                Else
                    ' No account exists for this email. EmailEntered is shown modally, and only
                    ' after it closes does the form return to the captcha step with the email row
                    ' locked.
                    EmailEntered.ShowDialog()
                    Label_KB_Account.Visible = False
                    Label_KB_Account_Actual.Visible = False
                    Label_Days_Remain.Visible = False
                    Label_Days_Remain_Actual.Visible = False
                    Button_Verify.Enabled = False
                    TextBox_Enter_Email.Enabled = False
                    GenerateCaptcha()
                    Captcha_show()
                    TextBox_Captcha.Clear()
                End If
            Else
                ' On a version mismatch the notice names the version read from the database, and
                ' Application.Exit then closes every form.
                Label_Connecting.Visible = False
                Me.Cursor = Cursors.Default
                MsgBox("An updated version of AlbeLia® software is now available for download at downloads.example, kindly download and install the new version " & dt1.Rows(0)("KB_Version").ToString & ". Click OK to exit.", vbInformation, "AlbeLia®")
                Application.Exit()
            End If
        Catch ex As Exception
            ' Any database or lookup failure, including a missing version row, lands here; the
            ' Return skips the label, so the indicators are reset first.
            Label_Connecting.Visible = False
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
            Return
        Finally
            ' Runs on every exit from the Try, releasing all three tables and closing the
            ' connection if it is still open.
            dt1.Dispose()
            dt_verify.Dispose()
            dt13.Dispose()
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
        End Try
2:      Label_Connecting.Visible = False
        ' After a normal finish the connecting notice is hidden and the cursor restored.
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Hides the six captcha controls as one group; Captcha_show reverses exactly these six.
    ''' </summary>
    Private Sub Captcha_hide()
        PictureBox_Captcha.Visible = False
        TextBox_Captcha.Visible = False
        Button_Captcha.Visible = False
        Button_Captcha_Refresh.Visible = False
        Label_Type_Captcha.Visible = False
        Label_Captcha.Visible = False
    End Sub
    ''' <summary>
    ''' Besides showing the group, it focuses the answer box and binds Enter to the check button, so
    ''' the user can type and press Enter straight away.
    ''' </summary>
    Private Sub Captcha_show()
        PictureBox_Captcha.Visible = True
        TextBox_Captcha.Visible = True
        Button_Captcha.Visible = True
        Button_Captcha_Refresh.Visible = True
        Label_Type_Captcha.Visible = True
        Label_Captcha.Visible = True
        TextBox_Captcha.Focus()
        If Button_Captcha.Visible Then
            Me.AcceptButton = Button_Captcha
        End If
    End Sub

    ''' <summary>
    ''' Closes whichever form is active and ends the application. Form.ActiveForm is Nothing when no
    ''' form of this application has focus; the resulting exception is caught and reported.
    ''' </summary>
    Private Sub Button_Close_Click(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Try
            Form.ActiveForm.Close()
            Application.Exit()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox("AlbeLia® terminated prematurely.", vbInformation, "AlbeLia®")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Closes only this form, leaving any other open forms running.
    ''' </summary>
    Private Sub Button_Cancel_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Emails the stored password to the typed address. If no account matches, nothing is sent and
    ''' no message appears.
    ''' </summary>
    Private Sub Button_Forgot_Click(sender As Object, e As EventArgs) Handles Button_Forgot.Click
        Me.Cursor = Cursors.Default
        Dim dt_password As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            'check if the user exist and get his/her password
            LoadDBSafe("select * from " & TableName3 & " where email_address=@p0", dt_password, TextBox_Enter_Email.Text)
            If dt_password.Rows.Count > 0 Then
                ' The From value carries a display name and an address in one string, in the
                ' Name<address> form that MailAddress parses.
                Dim mail As New System.Net.Mail.MailMessage() With
                    {.From = New System.Net.Mail.MailAddress("AlbeLia® Support<support@app-support.example>")}

                mail.To.Add(dt_password.Rows(0)("email_address").ToString())
                mail.Subject = "Your AlbeLia® Password"
                mail.IsBodyHtml = False
                mail.Body = "Your AlbeLia® password is " & dt_password.Rows(0)("Password").ToString & vbCrLf & vbCrLf &
                        "Best regards," & vbCrLf &
                        "AlbeLia® Support Team"

                'server function
                Dim smtp As New System.Net.Mail.SmtpClient() With
                    {
                    .Host = "smtpout.secureserver.net",
                    .Port = 587,
                    .EnableSsl = True,
                    .UseDefaultCredentials = False,
                    .DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network,
                        .Credentials = New Net.NetworkCredential("support@app-support.example", "<SMTP_PASSWORD>")
                    }

                ' A failed send is reported here and leaves the Forgot button enabled for another
                ' try. Only a successful send disables it, and nothing in this class enables it
                ' again.
                Try
                    smtp.Send(mail)
                    Me.Cursor = Cursors.Default
                    MsgBox("We have sent your password to " & TextBox_Enter_Email.Text & "" & vbNullString, vbInformation, "AlbeLia®")
                    Button_Forgot.Enabled = False
                Catch ex As Exception
                    Me.Cursor = Cursors.Default
                    MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
                End Try
            End If
            ' Jumps past the Catch to the cursor reset; the Finally runs on the way and closes the
            ' connection.
            GoTo 9
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
            Return
        Finally
            dt_password.Dispose()
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
        End Try
9:      Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Checks the typed password against the account for the typed email. On a match it picks the
    ''' next form from the status that Button_Verify_Click left in TextBox_Status; a wrong password
    ''' sends the user back to the captcha step.
    ''' </summary>
    Private Sub Button_EnterKB_Click(sender As Object, e As EventArgs) Handles Button_EnterKB.Click
        Me.Cursor = Cursors.WaitCursor

        Label_Connecting.Visible = True

        Dim dt_enterKB As New DataTable
        Dim dt_KB_data As New DataTable
        Dim dt_Subscribe_data As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            ' A password containing an apostrophe is refused as wrong before any query runs.
            If TextBox_KB_Password.Text.Contains("'") Then
                Me.Cursor = Cursors.Default
                MsgBox("You have entered a wrong password. Kindly check the email that we sent to " & TextBox_Enter_Email.Text & ", your AlbeLia® password is there. Or click the FORGOT PASSWORD? button and we will send it again for you.", vbInformation, "AlbeLia®")
            Else
                ' A row comes back only when password and email both match the same account.
                LoadDBSafe("select Password from " & TableName3 & " where Password=@p0 and email_address=@p1", dt_enterKB, TextBox_KB_Password.Text, TextBox_Enter_Email.Text)
                If dt_enterKB.Rows.Count > 0 Then
                    Select Case TextBox_Status.Text
                        ' ACTIVE and TRIAL-ACTIVE both go straight to Main. The table is disposed
                        ' and the connection closed early here, and the Finally repeats both
                        ' without effect.
                        Case "ACTIVE" 'paying account goes directly to core function form.
                            dt_enterKB.Dispose()
                            If connection.State = ConnectionState.Open Then
                                connection.Close()
                            End If
                            ' Me.Close does not end this method, so execution continues past the
                            ' Select to the remember step.
                            Me.Close()
                            Main.Show()
                        Case "TRIAL-ACTIVE" 'goes to core function form
                            dt_enterKB.Dispose()
                            If connection.State = ConnectionState.Open Then
                                connection.Close()
                            End If
                            Me.Close()
                            Main.Show()

                        Case "TRIAL-UNVERIFIED" 'goes to preferences form after email is verified
                            ' The first accepted sign-in with the emailed password proves the
                            ' address, so the status for this KB_ID moves to TRIAL-VERIFIED.
                            ExecuteNonQuerySafe("update " & TableName3 & " Set status='TRIAL-VERIFIED' where KB_ID=@p0", My.Settings.KB_ID)
                            Me.Cursor = Cursors.Default
                            MsgBox("Congratulations! we have just successfully verified your email address, you can use now your 6-month AlbeLia® trial account. Click OK to complete the required information.", vbInformation, "AlbeLia®")
                            Me.Close()
                            ' Main is made fully transparent, and preferences is shown and kept on
                            ' top of other windows.
                            Main.Opacity = 0
                            preferences.Show()
                            preferences.TopMost = True
                        Case "TRIAL-VERIFIED" ' goes to preferences form or core funtion form

                            ' Loads the account's data row and any subscription row that already
                            ' has an account number. The first decides whether preferences must be
                            ' filled in, and the second whether the trial becomes TRIAL-ACTIVE.
                            LoadDBSafe("select * from " & TableName2 & " where KB_ID=@p0", dt_KB_data, My.Settings.KB_ID)
                            LoadDBSafe("select * from " & TableName5 & " where KB_ID=@p0 and Account_Number is not null", dt_Subscribe_data, My.Settings.KB_ID)
                            ' Rows(0) expects a data row for the KB_ID, which
                            ' Send_email_trial_account inserts when the trial is created; if none
                            ' is found, the index throws and the Catch reports it.
                            If IsDBNull(dt_KB_data.Rows(0)("App_Installation_Date")) Then
                                Me.Cursor = Cursors.Default
                                MsgBox("Click OK to complete the required information.", vbInformation, "AlbeLia®")
                                Me.Close()
                                Main.Opacity = 0
                                preferences.Show()
                                preferences.TopMost = True
                            Else
                                ' An installation date at or before the current time lets sign-in
                                ' continue. A date still in the future means the device clock is
                                ' behind the stored record, so a stored date of next week takes
                                ' the error branch.
                                If Date.Compare(dt_KB_data.Rows(0)("App_Installation_Date").ToString, Date.Now) <= 0 Then
                                    ' Both outcomes open Main. Only a subscription row with an
                                    ' account number promotes the status to TRIAL-ACTIVE, which
                                    ' the next sign-in then sends straight to Main.
                                    If dt_Subscribe_data.Rows.Count > 0 Then
                                        ExecuteNonQuerySafe("update " & TableName3 & " Set status='TRIAL-ACTIVE' where KB_ID=@p0", My.Settings.KB_ID)
                                        dt_enterKB.Dispose()
                                        dt_KB_data.Dispose()
                                        dt_Subscribe_data.Dispose()
                                        If connection.State = ConnectionState.Open Then
                                            connection.Close()
                                        End If
                                        Me.Close()
                                        Main.Show()
                                    Else
                                        dt_enterKB.Dispose()
                                        dt_KB_data.Dispose()
                                        dt_Subscribe_data.Dispose()
                                        If connection.State = ConnectionState.Open Then
                                            connection.Close()
                                        End If
                                        Me.Close()
                                        Main.Show()
                                    End If
                                Else
                                    ' The clock error closes this form and ends the application,
                                    ' so the user must correct the date before signing in again.
                                    Me.Cursor = Cursors.Default
                                    MsgBox("Kindly check your device date setting, AlbeLia® has detected that it is set older than the latest date in the database record, this will create inconsistencies. The program can not continue unless your device date is corrected. ",
                                           MsgBoxStyle.OkOnly, "Device Date Error!")
                                    Me.Close()
                                    dt_enterKB.Dispose()
                                    dt_KB_data.Dispose()
                                    dt_Subscribe_data.Dispose()
                                    If connection.State = ConnectionState.Open Then
                                        connection.Close()
                                    End If
                                    Application.Exit()
                                End If
                            End If
                    End Select
                    ' Runs for every accepted password once the Select finishes, even after this
                    ' form was closed above. It stores or clears the remembered email and
                    ' password, which Button_Captcha_Click and Show_password read back.
                    If CheckBox_Remember.Checked Then
                        My.Settings.User_Name = TextBox_Enter_Email.Text.ToString
                        My.Settings.Password = TextBox_KB_Password.Text.ToString
                        My.Settings.Remember = "Yes"
                        My.Settings.Save()
                    Else
                        My.Settings.User_Name = String.Empty
                        My.Settings.Password = String.Empty
                        My.Settings.Remember = "No"
                        My.Settings.Save()
                    End If
                Else
                    ' Wrong password: every status line and the password row are hidden, and the
                    ' user returns to the captcha step.
                    Me.Cursor = Cursors.Default
                    MsgBox("You have entered a wrong password. Kindly check the email that we sent to " & TextBox_Enter_Email.Text & ", your AlbeLia® password is there. Or click the FORGOT PASSWORD? button and we will send it again for you.", vbInformation, "AlbeLia®")
                    Label_Account_Status.Visible = False
                    Label_KB_Email_Status_Actual.Visible = False
                    Label_KB_Account.Visible = False
                    Label_KB_Account_Actual.Visible = False
                    Label_Days_Remain.Visible = False
                    Label_Days_Remain_Actual.Visible = False
                    Label_Remarks.Visible = False
                    Hide_password()
                    GenerateCaptcha()
                    Captcha_show()
                    TextBox_Captcha.Clear()
                End If
            End If
            ' Jumps past the Catch to the reset of the connecting notice and cursor; the Finally
            ' runs first.
            GoTo 4
        Catch ex As Exception
            Label_Connecting.Visible = False
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
            Return
        Finally
            dt_enterKB.Dispose()
            dt_KB_data.Dispose()
            dt_Subscribe_data.Dispose()
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
        End Try
4:      Label_Connecting.Visible = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds an account ID of K, nine digits and B, for example K000004821B from a draw of 4821,
    ''' and redraws until no row in TableName3 has that ID.
    ''' </summary>
    Public Sub Button_Random_KB_Click(sender As Object, e As EventArgs) Handles Button_Random_KB.Click
        Try
            Dim newRandom As System.Random = New System.Random()
            Dim string_KB_ID As String = newRandom.Next(1, 999999999).ToString()

            'Add leading and/or tailing zero to obtain a 9-digit number
            If string_KB_ID.Length() < 9 Then string_KB_ID = string_KB_ID.PadLeft(9, "0").PadRight(9, "0")

            'Update textbox
            Textbox_KB_ID.Text = "K" & string_KB_ID & "B"
        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
        End Try

        Dim dt_verify As New DataTable
        'Check if this random number already exist in the table(account number), if yes, randomize again until expected result is obtained.
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' Any row returned means the ID is taken, and the recursive call below draws a new
            ' one.
            LoadDBSafe("select KB_ID from " & TableName3 & " where KB_ID=@p0", dt_verify, Textbox_KB_ID.Text)

            If dt_verify.Rows.Count > 0 Then
                Button_Random_KB_Click(sender, e)
            End If
            ' Return still runs the Finally, which disposes the table and closes the connection.
            Return
        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
            Return
        Finally
            dt_verify.Dispose()
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Draws a trial password with SecureNext in 1 to 999998, zero-padded on the left to six digits
    ''' so that 4071 becomes 004071. It redraws whenever any row in TableName3 already has that
    ''' password, which keeps passwords distinct across accounts.
    ''' </summary>
    Public Sub Button_Random_PW_Click(sender As Object, e As EventArgs) Handles Button_Random_PW.Click
        Try
            Dim string_password As String = SecureNext(1, 999999).ToString()

            'Add leading and/or tailing zero to obtain a 6-digit number
            If string_password.Length() < 6 Then string_password = string_password.PadLeft(6, "0").PadRight(6, "0")

            'Update textbox
            TextBox_PW.Text = string_password
        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
        End Try

        Dim dt_verify As New DataTable
        'Check if this random number already exist in the table(password), if yes, randomize again until expected result is obtained.
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            LoadDBSafe("select Password from " & TableName3 & " where Password=@p0", dt_verify, TextBox_PW.Text)

            If dt_verify.Rows.Count > 0 Then
                Button_Random_PW_Click(sender, e)
            End If
            Return
        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
            Return
        Finally
            dt_verify.Dispose()
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reveals the password row, focuses the box and binds Enter to Button_EnterKB. When Remember
    ''' is Yes, it also fills in the saved password and ticks the checkbox.
    ''' </summary>
    Private Sub Show_password()
        Label_KB_Password.Visible = True
        TextBox_KB_Password.Visible = True
        Button_EnterKB.Visible = True
        Button_Forgot.Visible = True
        CheckBox_Show.Visible = True
        CheckBox_Remember.Visible = True
        TextBox_KB_Password.Focus()
        If Button_EnterKB.Visible Then
            Me.AcceptButton = Button_EnterKB
        End If
        If My.Settings.Remember = "Yes" Then
            TextBox_KB_Password.Text = My.Settings.Password
            CheckBox_Remember.Checked = True
        Else
            CheckBox_Remember.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Hides the password row but leaves the box text and AcceptButton unchanged; Captcha_show
    ''' reassigns AcceptButton when it follows.
    ''' </summary>
    Private Sub Hide_password()
        Label_KB_Password.Visible = False
        TextBox_KB_Password.Visible = False
        Button_EnterKB.Visible = False
        Button_Forgot.Visible = False
        CheckBox_Show.Visible = False
        CheckBox_Remember.Visible = False
    End Sub
    ''' <summary>
    ''' Creates a trial account from Textbox_KB_ID, TextBox_PW and the typed email, the boxes that
    ''' Button_Random_KB_Click and Button_Random_PW_Click fill. It mails the account number and
    ''' password first, writes the database rows only after the send succeeds, then restarts the
    ''' application so the user signs in with the new password.
    ''' </summary>
    Public Sub Send_email_trial_account()

        Try
            Dim mail As New System.Net.Mail.MailMessage() With
            {.From = New System.Net.Mail.MailAddress("AlbeLia® Support<support@app-support.example>")}

            mail.To.Add(TextBox_Enter_Email.Text.ToString())
            mail.Subject = "Your AlbeLia® 6-month Full-featured Trial Account"
            mail.IsBodyHtml = False
            mail.Body = "Congratulations!, your 6-month full-featured trial use of AlbeLia® is approved under Account No. " & Textbox_KB_ID.Text & ". Your Password is " & TextBox_PW.Text & vbCrLf & vbCrLf &
                "Best regards," & vbCrLf &
                "AlbeLia® Support Team"

            'server function
            Dim smtp As New System.Net.Mail.SmtpClient() With
            {
                .Host = "smtpout.secureserver.net",
                .Port = 587,
                .EnableSsl = True,
                .UseDefaultCredentials = False,
                .DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network,
                .Credentials = New Net.NetworkCredential("support@app-support.example", "<SMTP_PASSWORD>")
            }

            Try
                smtp.Send(mail)
                ' The connection is opened only after the email has gone out. If a later insert
                ' fails, the error is shown and Verify is enabled again, but the email has already
                ' been sent.
                If connection.State = ConnectionState.Closed Then
                    connection.Open()
                End If

                'default trial package and amount
                Dim package_unit_count As Integer = 183
                Dim unit As Integer = 100
                Dim amount As Decimal = 1425D

                ' Values bind by position: @p4 receives package_unit_count, so 183 lands in
                ' total_days_credited; @p5 receives unit, so 100 lands in package_unit_count; and
                ' 1425 lands in amount. trial_start_time is local time written as yyyy-MM-dd
                ' HH:mm:ss text.
                ExecuteNonQuerySafe("insert into " & TableName3 & "(KB_ID,status,email_address,trial_start_time,Password,total_days_credited,package_unit_count,amount) values (@p0,'TRIAL-UNVERIFIED',@p1,@p2,@p3,@p4,@p5,@p6)", Textbox_KB_ID.Text, TextBox_Enter_Email.Text, System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"), TextBox_PW.Text, CStr(package_unit_count), CStr(unit), CStr(amount))
                ' A second row in TableName2 holds the same ID, email and password;
                ' Button_EnterKB_Click later reads its App_Installation_Date.
                ExecuteNonQuerySafe("insert into " & TableName2 & "(KB_ID,email_address,Password) values (@p0,@p1,@p2)", Textbox_KB_ID.Text, TextBox_Enter_Email.Text, TextBox_PW.Text)
                MsgBox("We have sent your new AlbeLia® Password to " & TextBox_Enter_Email.Text.ToString() & ", kindly check it out, AlbeLia® will restart for you to log-in again.", vbInformation, "AlbeLia®")
                ' Restart starts a new instance of the application, and Environment.Exit then ends
                ' this process at once with code 0.
                Application.Restart()
                Environment.Exit(0)
            Catch ex As Exception
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
                Button_Verify.Enabled = True
                If connection.State = ConnectionState.Open Then
                    connection.Close()
                End If
            End Try
        Catch ex As Exception
            ' The outer Catch covers failures while building the message, before any send or
            ' insert is attempted.
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A PasswordChar of Chr(0) shows the text as typed; Chr(42), the asterisk, masks each
    ''' character.
    ''' </summary>
    Private Sub CheckBox_Show_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Show.CheckedChanged
        If CheckBox_Show.Checked Then
            TextBox_KB_Password.PasswordChar = Chr(0)
        Else
            TextBox_KB_Password.PasswordChar = Chr(42)
        End If
    End Sub

    ''' <summary>
    ''' Hides this form by making it transparent instead of closing it, so its state stays in place
    ''' while subscribe_kb is shown.
    ''' </summary>
    Private Sub Button_Subscribe_Click(sender As Object, e As EventArgs) Handles Button_Subscribe.Click
        Me.Opacity = 0
        subscribe_kb.Show()
    End Sub

    ''' <summary>
    ''' Closes the active form and exits, reporting an error if there is no active form to close.
    ''' </summary>
    Private Sub Label_Close_Click(sender As Object, e As EventArgs) Handles Label_Close.Click
        Try
            Form.ActiveForm.Close()
            Application.Exit()
        Catch ex As Exception
            MsgBox("AlbeLia® terminated prematurely.", vbInformation, "AlbeLia®")
        End Try
    End Sub

    ''' <summary>
    ''' Random.Next excludes its upper bound, so the value is 1 to 999998, zero-padded on the left
    ''' to six digits; 4071 becomes 004071.
    ''' </summary>
    Private Sub Button_Random_Captch_Click(sender As Object, e As EventArgs) Handles Button_Random_Captch.Click
        'Generates 6-digit random number
        Try
            Dim newRandom As System.Random = New System.Random()
            Dim string_captcha As String = newRandom.Next(1, 999999).ToString()

            'Add leading and/or tailing zero to obtain a 6-digit number
            If string_captcha.Length() < 6 Then string_captcha = string_captcha.PadLeft(6, "0").PadRight(6, "0")

            'Update textbox
            TextBox_Captcha_Random.Text = string_captcha
        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
        End Try
    End Sub

    ''' <summary>
    ''' Opens Emailus as a modal dialog, blocking this form until it closes.
    ''' </summary>
    Private Sub Label_Email_Us_Click(sender As Object, e As EventArgs) Handles Label_Email_Us.Click
        Emailus.ShowDialog()
    End Sub
End Class
