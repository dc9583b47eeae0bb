''' <summary>
''' Test helper: signs in through the program's own splash screen (captcha, e-mail, password).
''' </summary>
Public Module Gate
    ''' <summary>Answers SplashScreen1 when it is shown as a dialog (Main's Load).</summary>
    Public Sub SignInWhenAsked(email As String, password As String)
        Ui.OnShown(Of SplashScreen1)(Sub(splash) SignIn(splash, email, password))
    End Sub

    Public Sub PassCaptcha(splash As SplashScreen1)
        splash.TextBox_Captcha.Text = splash.TextBox_Captcha_Random.Text
        splash.Button_Captcha.PerformClick()
    End Sub

    Public Sub SignIn(splash As SplashScreen1, email As String, password As String)
        PassCaptcha(splash)
        splash.TextBox_Enter_Email.Text = email
        splash.Button_Verify.PerformClick()
        splash.TextBox_KB_Password.Text = password
        splash.Button_EnterKB.PerformClick()
    End Sub
End Module
