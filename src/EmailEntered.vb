''' <summary>
''' A dialog that shows the address typed into SplashScreen1's email box, centred on a fixed-size
''' form. On OK, it runs SplashScreen1's random KB and password handlers, then its trial-account
''' email send, with a wait cursor meanwhile.
''' </summary>
Public Class EmailEntered
    Private Sub OK_Click(sender As Object, e As EventArgs) Handles Button_Ok.Click
        Me.Cursor = Cursors.WaitCursor
        SplashScreen1.Button_Verify.Enabled = False
        ' Both random handlers run first, in this order, before the email send.
        SplashScreen1.Button_Random_KB_Click(sender, e)
        SplashScreen1.Button_Random_PW_Click(sender, e)
        SplashScreen1.Send_email_trial_account()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Button_Cancel.Click
        ' Close if cancel
        Me.Close()
    End Sub
    Private Sub EmailEntered_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        ' The size is set before layout because every centred X below uses Me.Width. For example,
        ' a 200-wide label gives 475/2 - 100 = 137.5, which CInt rounds to 138.
        Me.Size = New System.Drawing.Size(475, 370)

        ' put everything back together
        Label_Email_Entered.Text = SplashScreen1.TextBox_Enter_Email.Text
        Label_Email.Location = New System.Drawing.Point(CInt(Me.Width / 2 - Label_Email.Width / 2), 18)
        Label_No_Record.Location = New System.Drawing.Point(CInt(Me.Width / 2 - Label_No_Record.Width / 2), 100)
        Label_Email_Entered.Location = New System.Drawing.Point(CInt(Me.Width / 2 - Label_Email_Entered.Width / 2), 55)
        ' OK and Cancel are centred as one pair with a 20-pixel gap, 30 pixels below
        ' Label_No_Record. Cancel takes its position from OK, so it must be placed after.
        Button_Ok.Location = New System.Drawing.Point(CInt(Me.Width / 2 - (Button_Ok.Width + Button_Cancel.Width + 20) / 2), Label_No_Record.Location.Y + Label_No_Record.Height + 30)
        Button_Cancel.Location = New System.Drawing.Point(Button_Ok.Location.X + Button_Ok.Width + 20, Button_Ok.Location.Y)

        Me.Cursor = Cursors.Default
    End Sub
End Class
