' Runs a contact form where the user must pass a six-digit captcha before a subject and message
' can be emailed to a support address through Gmail's SMTP server. On load, the captcha controls
' are centred and a random number is written to TextBox_Captcha_Random, then drawn into
' PictureBox_Captcha. A matching entry hides the captcha, enables Button_Send and makes Enter
' send. Sending reads the Gmail account name and app password from the database row for
' My.Settings.KB_ID. After a successful send, the captcha is regenerated and shown again, so each
' message needs a new check.
Imports EASendMail

Public Class Emailus
    Private Sub Textbox_Captcha_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Captcha.KeyPress
        ' Lets through only digits, backspace (Chr(8)) and the dot; setting Handled to True drops
        ' any other key before it reaches the box.
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or e.KeyChar = Chr(8) Or e.KeyChar = "."c)
    End Sub
    Private Sub Emailus_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Cursor = Cursors.WaitCursor

        ' While the captcha is showing, Enter clicks the check button; Button_Captcha_Click later
        ' moves Enter to Button_Send.
        If Button_Captcha.Visible = True Then
            Me.AcceptButton = Button_Captcha
        End If

        Me.Size = New Size(Width:=680, Height:=560)

        ' Lays the captcha row around a centred TextBox_Captcha at y=380 with 2-pixel gaps: with
        ' the 680 width and a 100-pixel box, the box starts at 290, the picture ends at 288 and
        ' the check button starts at 392.
        Me.PictureBox_Captcha.Location = New Point(x:=Me.Width / 2 - TextBox_Captcha.Width / 2 - Me.PictureBox_Captcha.Width - 2, y:=380)
        Me.TextBox_Captcha.Location = New Point(x:=Me.Width / 2 - TextBox_Captcha.Width / 2, y:=380)
        Me.Button_Captcha.Location = New Point(x:=Me.Width / 2 + TextBox_Captcha.Width / 2 + 2, y:=380)
        Me.Button_Captcha_Refresh.Location = New Point(x:=Me.PictureBox_Captcha.Location.X + Me.PictureBox_Captcha.Width / 2 - Me.Button_Captcha_Refresh.Width / 2, y:=425)
        Me.Label_Type_Captcha.Location = New Point(x:=Me.TextBox_Captcha.Location.X, y:=Me.TextBox_Captcha.Location.Y - 15)
        Me.Label_Captcha.Location = New Point(x:=Me.PictureBox_Captcha.Location.X, y:=Me.Label_Type_Captcha.Location.Y)
        Me.Button_Send.Location = New Point(x:=Me.Width / 2 - Me.Button_Send.Width / 2, y:=Me.Height - Me.Button_Send.Height - 55)

        ' The random value must exist before GenerateCaptcha runs, because it draws whatever
        ' TextBox_Captcha_Random holds.
        Call Button_Random_Captch_Click(sender:=sender, e:=e)
        Call GenerateCaptcha()

        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Renders the current TextBox_Captcha_Random value at the PictureBox_Captcha size; on failure
    ''' the error is shown and the previous image stays, since the assignment never happens.
    ''' </summary>
    Private Sub GenerateCaptcha()
        Try
            Me.PictureBox_Captcha.Image =
            ConvertTextToImage(Me.TextBox_Captcha_Random.Text, "Courier New", 25, Color.White, Color.Violet, Me.PictureBox_Captcha.Width,
                               Me.PictureBox_Captcha.Height)
        Catch ex As Exception
            MsgBox(prompt:=ex.Message + " Checking your internet connection may solve the problem.", buttons:=MsgBoxStyle.Exclamation, title:="AlbeLia®")
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Draws a new number and image, then selects the typed text so the next entry replaces it.
    ''' </summary>
    Private Sub Button_Captcha_Refresh_Click(sender As Object, e As EventArgs) Handles Button_Captcha_Refresh.Click
        Call Button_Random_Captch_Click(sender:=sender, e:=e)
        Call GenerateCaptcha()
        Me.TextBox_Captcha.SelectAll()
        Me.TextBox_Captcha.Focus()
    End Sub
    Private Sub Button_Captcha_Click(sender As Object, e As EventArgs) Handles Button_Captcha.Click
        ' Plain string equality, so the entry must match all six characters exactly, leading zeros
        ' included.
        If Me.TextBox_Captcha.Text = Me.TextBox_Captcha_Random.Text Then
            Call Captcha_hide()
            Me.Button_Send.Enabled = True
            Me.AcceptButton = Button_Send
        Else
            MsgBox(prompt:="Captcha Incorrect", buttons:=MsgBoxStyle.Exclamation, title:="AlbeLia®")
            Me.TextBox_Captcha.SelectAll()
            Me.TextBox_Captcha.Focus()
        End If
    End Sub
    Private Sub Captcha_hide()
        Me.PictureBox_Captcha.Visible = False
        Me.TextBox_Captcha.Visible = False
        Me.Button_Captcha.Visible = False
        Me.Button_Captcha_Refresh.Visible = False
        Me.Label_Type_Captcha.Visible = False
        Me.Label_Captcha.Visible = False
    End Sub
    ''' <summary>
    ''' Reverse of Captcha_hide, used after a send so the next message needs a new captcha.
    ''' </summary>
    Private Sub Captcha_show()
        Me.PictureBox_Captcha.Visible = True
        Me.TextBox_Captcha.Visible = True
        Me.Button_Captcha.Visible = True
        Me.Button_Captcha_Refresh.Visible = True
        Me.Label_Type_Captcha.Visible = True
        Me.Label_Captcha.Visible = True
        TextBox_Captcha.Focus()
    End Sub
    Private Sub Button_Random_Captch_Click(sender As Object, e As EventArgs) Handles Button_Random_Captch.Click
        Try
            ' The upper bound of Next is exclusive, so the value runs from 1 to 999998; shorter
            ' numbers are left-padded with zeros, e.g. 4821 becomes "004821", keeping the captcha
            ' six characters long.
            Dim value As String = New Random().Next(1, 999999).ToString()
            If value.Length < 6 Then
                value = value.PadLeft(6, "0"c).PadRight(6, "0"c)
            End If
            Me.TextBox_Captcha_Random.Text = value
        Catch ex As Exception
            MsgBox(prompt:=ex.Message + " Checking your internet connection may solve the problem.", buttons:=MsgBoxStyle.Exclamation, title:="AlbeLia®")
        End Try
    End Sub

    Private Sub Button_Send_Click(sender As Object, e As EventArgs) Handles Button_Send.Click
        Cursor = Cursors.WaitCursor

        Try
            ' Subject is checked before the message; each empty field stops the send, restores the
            ' cursor and focuses that field.
            If Me.TextBox_Subject.Text = String.Empty Then
                Cursor = Cursors.Default
                MsgBox(prompt:="Please fill-in the subject.", buttons:=MsgBoxStyle.Information, title:="AlbeLia®")
                Me.TextBox_Subject.Focus()
                Exit Sub
            Else
                If Me.RichTextBox_Content.Text = String.Empty Then
                    Cursor = Cursors.Default
                    MsgBox(prompt:="Please fill-in the message.", buttons:=MsgBoxStyle.Information, title:="AlbeLia®")
                    Me.RichTextBox_Content.Focus()
                    Exit Sub
                End If
            End If

            Me.Label_sending.Visible = True

            ' LoadDB fills this table with the settings row; the Finally below disposes it.
            Dim dt As New DataTable

            Try
                Dim oMail As New SmtpMail(w.D(My.Settings.User_trial_ID_))
                Dim oServer As New SmtpServer("smtp.gmail.com")

                Dim oSmtp As New SmtpClient

                ' Opened only if closed; the Finally closes it on every path out of this block,
                ' including the Exit Sub returns.
                If connection.State = ConnectionState.Closed Then
                    connection.Open()
                End If

                ' Backslashes and single quotes in KB_ID are doubled so the value stays inside the
                ' quoted literal, e.g. a'b becomes a''b.
                LoadDB("select * from " + TableName2 + " where KB_ID='" + Replace(Replace(My.Settings.KB_ID, "\", "\\"), "'", "''") + "'", dt, connection)

                ' Only the first row is used; if the query returns none, Rows(0) throws and the
                ' Catch below reports it.
                If IsDBNull(dt.Rows(0)("Gmail_ID")) Then
                    Cursor = Cursors.Default
                    MsgBox(prompt:="Gmail account is not configured in the Preferences.", buttons:=MsgBoxStyle.Exclamation, title:="AlbeLia®")
                    Me.Label_sending.Visible = False
                    Exit Sub
                Else
                    ' Gmail_ID holds the account name without a domain: with @gmail.com appended
                    ' it becomes the sender address, and it is used bare as the SMTP login.
                    oMail.From = dt.Rows(0)("Gmail_ID").ToString + "@gmail.com" ' Your Email
                    oServer.User = dt.Rows(0)("Gmail_ID").ToString
                End If

                If IsDBNull(dt.Rows(0)("App_Password")) Then
                    Cursor = Cursors.Default
                    MsgBox(prompt:="App Password is not configured in the Preferences.", buttons:=MsgBoxStyle.Exclamation, title:="AlbeLia®")
                    Me.Label_sending.Visible = False
                    Exit Sub

                Else
                    oServer.Password = dt.Rows(0)("App_Password").ToString
                End If

                oMail.To = "support@helpdesk.example"
                oMail.Subject = TextBox_Subject.Text
                oMail.TextBody = Me.RichTextBox_Content.Text

                ' Port 465 with ConnectSSLAuto makes the client connect over SSL to Gmail's SMTP
                ' server.
                oServer.Port = 465
                oServer.ConnectType = SmtpConnectType.ConnectSSLAuto

                oMail.Priority = MailPriority.High

                oSmtp.SendMail(oServer, oMail)

                Me.Label_sending.Visible = False
                Cursor = Cursors.Default
                MsgBox(prompt:="Your email was sent successfully, our support team will reply shortly.", buttons:=MsgBoxStyle.Information, title:="AlbeLia®")
                ' After a successful send the button is disabled and the captcha is regenerated,
                ' cleared and shown, so the user must pass it again before another message.
                Me.Button_Send.Enabled = False

                Call Button_Random_Captch_Click(sender:=sender, e:=e)
                Call GenerateCaptcha()

                Call Captcha_show()
                Me.AcceptButton = Button_Captcha

                Me.TextBox_Captcha.Clear()

            Catch ex As Exception
                Cursor = Cursors.Default
                MsgBox(prompt:=ex.Message + " Checking your internet connection may solve the problem.", buttons:=MsgBoxStyle.Exclamation, title:="AlbeLia®")
                connection.Close()
                Exit Sub
            Finally
                dt.Dispose()
                connection.Close()
            End Try

        Catch ex As Exception
            ' Catches anything thrown outside the inner Try, such as during the field checks, and
            ' reports it the same way.
            Cursor = Cursors.Default
            MsgBox(prompt:=ex.Message + " Checking your internet connection may solve the problem.", buttons:=MsgBoxStyle.Exclamation, title:="AlbeLia®")
            Exit Sub
        End Try

        Cursor = Cursors.Default
    End Sub
End Class
