Public Class SignInTests
    <Fact>
    Public Sub Captcha_accepts_the_drawn_code_and_refuses_a_wrong_one()
        Ui.Run(Sub()
                   Ui.Reset()
                   Dim splash As New SplashScreen1()
                   splash.Show()
                   splash.TextBox_Captcha.Text = "000000"
                   If splash.TextBox_Captcha_Random.Text = "000000" Then splash.TextBox_Captcha.Text = "111111"
                   splash.Button_Captcha.PerformClick()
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
