''' <summary>
''' Drives the sign-in forms on the single UI thread that Ui provides, and checks what they show.
''' SignInTests types a wrong captcha and waits for the message box, which Ui answers and records.
''' It then types the drawn code and expects the email field to replace the captcha. MainTests signs
''' in a new account through Gate.SignInWhenAsked, opens Main from new default instances, and checks
''' its labels and the stored sign_in count.
''' </summary>
Public Class SignInTests
    <Fact>
    Public Sub Captcha_accepts_the_drawn_code_and_refuses_a_wrong_one()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim splash As New SplashScreen1()
                   splash.Show()
                   splash.TextBox_Captcha.Text = "000000"
                   ' The drawn code could itself be "000000", and then the typed value would be
                   ' right. Switching to "111111" makes sure the first click always sees a wrong
                   ' code.
                   If splash.TextBox_Captcha_Random.Text = "000000" Then splash.TextBox_Captcha.Text = "111111"
                   splash.Button_Captcha.PerformClick()
                   ' The message box is modal, so the test lets the loop run until Ui's timer has
                   ' answered it and stored its text.
                   Ui.WaitFor(Function() Ui.Messages.Count > 0)
                   Assert.Contains("Captcha Incorrect", Ui.Messages)
                   Assert.False(splash.TextBox_Enter_Email.Visible)

                   splash.TextBox_Captcha.Text = splash.TextBox_Captcha_Random.Text
                   splash.Button_Captcha.PerformClick()
                   Assert.True(splash.TextBox_Enter_Email.Visible)
                   Assert.False(splash.PictureBox_Captcha.Visible)
                   splash.Close()
               End Sub)
    End Sub
End Class

Public Class MainTests
    <Fact>
    Public Sub Main_opens_behind_the_gate_with_name_version_and_one_more_sign_in()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim kb = Db.NewAccount("ACTIVE")
                   Dim email = CStr(Db.Scalar("select email_address from subscribertb where KB_ID=@p0", kb))
                   Gate.SignInWhenAsked(email, "123456")
                   ' Clearing both default instances makes Main.Show below build a new form, so
                   ' nothing carries over from an earlier test.
                   My.Forms.SplashScreen1 = Nothing
                   My.Forms.Main = Nothing
                   Main.Show()
                   Assert.Equal("Test Homes " & kb, Main.Label_HOA.Text)
                   Assert.Equal("Version: KB03", Main.Label_Version.Text)
                   Assert.Equal(kb, Main.Label_KB_ID.Text)
                   Assert.Equal(1, CInt(Db.Scalar("select sign_in from subscribertb where KB_ID=@p0", kb)))
                   Main.Hide()
               End Sub)
    End Sub
End Class
