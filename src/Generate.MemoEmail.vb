Imports System.Threading
Imports System.IO
Imports EASendMail
Imports MySql.Data.MySqlClient

Partial Public Class Generate
    Inherits System.Windows.Forms.Form

    Delegate Sub dLogger(ByVal str As String)

    ''' <summary>
    ''' Sends the memo as one plain-text email to each ticked row, in grid order, with a five-second
    ''' pause after each send; Button_Cancel can stop the run during a pause.
    ''' </summary>
    Private Async Sub Button_Send_Memo_Click(sender As Object, e As EventArgs) Handles Button_Send_Memo.Click
        If TextBox_Subject.Text = String.Empty Then
            MsgBox("SUBJECT should not be empty.", vbExclamation, "AlbeLia®")
            TextBox_Subject.Focus()
            Exit Sub
        End If

        If TextBox_Content.Text = String.Empty Then
            MsgBox("MEMO should not be empty.", vbExclamation, "AlbeLia®")
            TextBox_Content.Focus()
            Exit Sub
        End If

        ' Only Button_Cancel is offered while the run is going. The normal paths restore the
        ' buttons at the end, depending on the outcome.
        Button_Cancel.Visible = True
        Button_Send_Memo.Visible = False
        Label_SR.Text = String.Empty
        Label_ES.Text = String.Empty

        Dim dt_acct_info = New DataTable
        Dim dt_hoa_info = New DataTable

        ' One message, server and client are reused for every recipient. Only From, To, Subject,
        ' body and credentials are assigned again inside the loop.
        Dim mail As SmtpMail = New SmtpMail(w.D(My.Settings.User_trial_ID_))
        Dim smtp As SmtpServer = New SmtpServer("smtp.gmail.com")
        Dim mailer As SmtpClient = New SmtpClient

        ' i counts ticked rows reached, ns counts successful sends, n counts every row and nf
        ' counts unticked rows. The checks after the loop compare these pairs.
        Dim i As Integer
        Dim n As Integer
        Dim ns As Integer
        Dim nf As Integer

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

        TextBox_Log.Clear()
        TextBox_Log_Email_BS.Clear()
        TextBox_Log_Memo.Clear()

        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            For Each dr As DataGridViewRow In DataGridView_Generate.Rows

                If dr.Cells("Selected").Value = True Then
                    ' A fresh source is made for each ticked row. Its token is observed only by
                    ' the Task.Delay at the end of that row, so a cancel takes effect during the
                    ' pause that follows a send.
                    cts = New CancellationTokenSource

                    i += 1
                    Label_SR.Text = i.ToString

                    Dim accountno As String = dr.Cells("Account_Number").Value
                    Dim lastname As String = dr.Cells("Last_name").Value
                    Dim firstname As String = dr.Cells("First_Name").Value
                    Dim unit As String = dr.Cells("Unit_Number").Value

                    Label_Sending.Visible = True

                    ' The association row is loaded again for each recipient. The Reset near the
                    ' end of the row empties the table, so Rows(0) always holds this query's
                    ' result.
                    LoadDB("select * from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_hoa_info, connection)

                    ' A missing Gmail ID or app password ends the whole run before anything is
                    ' sent to this row. The Finally still closes the connection.
                    If IsDBNull(dt_hoa_info.Rows(0)("Gmail_ID")) Then
                        Cursor = Cursors.Default
                        MsgBox("Gmail account is not configured in the Preferences.", vbExclamation, "AlbeLia®")
                        Label_Sending.Visible = False
                        Exit Sub
                    End If
                    ' The sender address is the stored ID plus "@gmail.com", while the SMTP login
                    ' uses the bare ID.
                    mail.From = dt_hoa_info.Rows(0)("Gmail_ID").ToString & "@gmail.com"
                    smtp.User = dt_hoa_info.Rows(0)("Gmail_ID").ToString
                    If IsDBNull(dt_hoa_info.Rows(0)("App_Password")) Then
                        Cursor = Cursors.Default
                        MsgBox("App Password is not configured in the Preferences.", vbExclamation, "AlbeLia®")
                        Label_Sending.Visible = False
                        Exit Sub
                    End If
                    smtp.Password = dt_hoa_info.Rows(0)("App_Password").ToString

                    ' For association "Oak Hills", memo number 7 and subject "Water", the subject
                    ' line reads "Oak Hills Memorandum No. 7 (Water)".
                    mail.Subject = dt_hoa_info.Rows(0)("HOA_Name").ToString & " Memorandum No. " & _
                                    TextBox_Memo_Number.Text & " (" & TextBox_Subject.Text & ")"

                    smtp.Port = 465
                    smtp.ConnectType = SmtpConnectType.ConnectSSLAuto
                    mail.Priority = MailPriority.High

                    ' Rows(0) needs a TableName5 row for this account. A missing row raises an
                    ' exception in the outer Try, which ends the run for the rows after it.
                    LoadDB("select * from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(If(accountno, String.Empty)) & "'", dt_acct_info, connection)

                    mail.To = dt_acct_info.Rows(0)("Email_Address").ToString

                    ' TextBox_Log is the body builder. It is cleared and refilled for each
                    ' recipient, and after the loop its last content is what gets saved to file.
                    TextBox_Log.Clear()
                    Log(dt_hoa_info.Rows(0)("HOA_Name").ToString)
                    Log("Memorandum No. " & TextBox_Memo_Number.Text)
                    Log(" ")
                    Log("Date: " & TextBox_Date.Text)
                    Log(" ")
                    Log(" ")
                    Log("Subject: " & TextBox_Subject.Text)
                    Log(" ")
                    Log(" ")
                    Log(TextBox_Content.Text)
                    Log(" ")
                    Log(" ")
                    Log(" --- nothing follows --- ")

                    mail.TextBody = TextBox_Log.Text

                    ' A failed send ends the run here. The remaining rows are skipped, and because
                    ' ns then stays below i, no copy is saved and the memo number is not stored.
                    Try
                        mailer.SendMail(smtp, mail)
                        Label_Sending.Visible = False
                    Catch exp As Exception
                        Cursor = Cursors.Default
                        MsgBox(exp.Message & " Checking your internet connection may solve the problem.",
                               vbExclamation, "AlbeLia®")
                        Exit Sub
                    End Try
                    Log_Memo("")
                    Log_Memo("Memorandum No. " & TextBox_Memo_Number.Text & " for " & dt_acct_info.Rows(0)("Last_Name").ToString & ", " &
                             dt_acct_info.Rows(0)("First_Name").ToString & " with email address " & _
                             dt_acct_info.Rows(0)("Email_Address").ToString & " was sent successfully.")

                    ' Reset drops both rows and columns, so the next LoadDB fills each table from
                    ' scratch.
                    dt_acct_info.Reset()
                    dt_hoa_info.Reset()

                    ns += 1
                    Label_ES.Text = ns.ToString

                    ' The pause also follows the last send. Cancelling raises
                    ' OperationCanceledException, which is handled by the first Catch.
                    Await Task.Delay(5000, cts.Token)

                Else
                    ' Only rows whose Selected value compares equal to False are counted here. A
                    ' row counted neither here nor as ticked keeps n and nf apart.
                    If dr.Cells("Selected").Value = False Then
                        nf += 1
                    End If
                End If
                n += 1
            Next

            ' n = nf means no row was ticked. For example, three rows all unticked give n = 3 and
            ' nf = 3, so the user is asked to tick an account.
            If n = nf Then
                Label_Sending.Visible = False
                Button_Cancel.Visible = False
                Button_Send_Memo.Visible = True
                MsgBox("Select an account by ticking the corresponding checkbox in SELECTED column of the datagridview.",
                       vbInformation, "AlbeLia®")
                TextBox_Log.Clear()
            Else
                ' i = ns means every ticked row was sent. Only then is a copy saved and the memo
                ' number recorded.
                If i = ns Then
                    Button_Cancel.Visible = False
                    Button_Send_Memo.Visible = False
                    Label_Sending.Visible = False

                    Dim folderName = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "AlbeLia®_Files\Emailed_Memorandum")
                    If Not Directory.Exists(folderName) Then
                        Directory.CreateDirectory(folderName)
                    End If

                    ' The file name comes from the memo number and date text. For example, number
                    ' 7 and date 2020-01-05 give "Memorandum_No_7_2020-01-05.txt".
                    Dim fPath = Path.Combine(folderName, "Memorandum_No_" & TextBox_Memo_Number.Text & "_" & TextBox_Date.Text & ".txt")
                    If Not File.Exists(fPath) Then
                        File.Create(fPath).Dispose()
                    End If

                    ' False opens the file for overwriting, so resending the same number and date
                    ' replaces the earlier copy.
                    Dim sw = New StreamWriter(fPath, False)
                    sw.WriteLine(TextBox_Log.Text)
                    sw.Close()

                    Log_Memo("")
                    Log_Memo("A copy of Memorandum No. " & TextBox_Memo_Number.Text & " was successfully saved in:")
                    Log_Memo(fPath)
                    Log_Memo("")
                    Log_Memo("...done...")

                    ' The last memo number sent is stored on the association row.
                    ExecuteNonQuery("update " & TableName2 & " set Memo='" & MySqlHelper.EscapeString(TextBox_Memo_Number.Text) & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                End If
            End If
        Catch exp As OperationCanceledException
            ' Button_Cancel stopped the run between two owners: the memo panel gets its send button back.
            Button_Send_Memo.Visible = True
        Catch exp As Exception
            ' Other failures reach here, such as a missing account row or a database error.
            MsgBox(exp.Message & " Checking your internet connection may solve the problem.",
                   vbExclamation, "AlbeLia®")

            connection.Close()
        Finally
            ' This block also runs after the Exit Sub paths inside the Try, so the tables are
            ' disposed and the connection is closed on every exit.
            dt_acct_info.Dispose()
            dt_hoa_info.Dispose()
            connection.Close()
        End Try
    End Sub

End Class
