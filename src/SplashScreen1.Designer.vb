<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplashScreen1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SplashScreen1))
        Me.TextBox_Log = New System.Windows.Forms.TextBox()
        Me.Textbox_Transaction_Reference_Number = New System.Windows.Forms.TextBox()
        Me.Button_Random = New System.Windows.Forms.Button()
        Me.Label_Albelia = New System.Windows.Forms.Label()
        Me.Label_Login_Enter_Email = New System.Windows.Forms.Label()
        Me.TextBox_Enter_Email = New System.Windows.Forms.TextBox()
        Me.Button_Verify = New System.Windows.Forms.Button()
        Me.Label_Account_Status = New System.Windows.Forms.Label()
        Me.TextBox_Captcha = New System.Windows.Forms.TextBox()
        Me.Button_Captcha = New System.Windows.Forms.Button()
        Me.Label_Type_Captcha = New System.Windows.Forms.Label()
        Me.Button_Captcha_Refresh = New System.Windows.Forms.Button()
        Me.PictureBox_Captcha = New System.Windows.Forms.PictureBox()
        Me.Label_KB_Email_Status_Actual = New System.Windows.Forms.Label()
        Me.Label_KB_Account = New System.Windows.Forms.Label()
        Me.Label_KB_Account_Actual = New System.Windows.Forms.Label()
        Me.Label_Days_Remain = New System.Windows.Forms.Label()
        Me.Label_Days_Remain_Actual = New System.Windows.Forms.Label()
        Me.Label_KB_Password = New System.Windows.Forms.Label()
        Me.TextBox_KB_Password = New System.Windows.Forms.TextBox()
        Me.Button_EnterKB = New System.Windows.Forms.Button()
        Me.Button_Forgot = New System.Windows.Forms.Button()
        Me.Button_Random_KB = New System.Windows.Forms.Button()
        Me.Textbox_KB_ID = New System.Windows.Forms.TextBox()
        Me.Label_Remarks = New System.Windows.Forms.Label()
        Me.TextBox_Status = New System.Windows.Forms.TextBox()
        Me.CheckBox_Show = New System.Windows.Forms.CheckBox()
        Me.Button_Subscribe = New System.Windows.Forms.Button()
        Me.Label_Close = New System.Windows.Forms.Label()
        Me.Button_Random_PW = New System.Windows.Forms.Button()
        Me.TextBox_PW = New System.Windows.Forms.TextBox()
        Me.TextBox_Captcha_Random = New System.Windows.Forms.TextBox()
        Me.Button_Random_Captch = New System.Windows.Forms.Button()
        Me.Label_Captcha = New System.Windows.Forms.Label()
        Me.Label_Connecting = New System.Windows.Forms.Label()
        Me.Label_Email_Us = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.CheckBox_Remember = New System.Windows.Forms.CheckBox()
        CType(Me.PictureBox_Captcha, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox_Log
        '
        Me.TextBox_Log.Location = New System.Drawing.Point(777, 194)
        Me.TextBox_Log.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Log.Name = "TextBox_Log"
        Me.TextBox_Log.Size = New System.Drawing.Size(36, 22)
        Me.TextBox_Log.TabIndex = 2
        Me.TextBox_Log.Visible = False
        '
        'Textbox_Transaction_Reference_Number
        '
        Me.Textbox_Transaction_Reference_Number.Enabled = False
        Me.Textbox_Transaction_Reference_Number.Location = New System.Drawing.Point(2, 36)
        Me.Textbox_Transaction_Reference_Number.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Transaction_Reference_Number.Name = "Textbox_Transaction_Reference_Number"
        Me.Textbox_Transaction_Reference_Number.Size = New System.Drawing.Size(36, 22)
        Me.Textbox_Transaction_Reference_Number.TabIndex = 46
        Me.Textbox_Transaction_Reference_Number.Visible = False
        '
        'Button_Random
        '
        Me.Button_Random.Location = New System.Drawing.Point(477, 140)
        Me.Button_Random.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Random.Name = "Button_Random"
        Me.Button_Random.Size = New System.Drawing.Size(122, 28)
        Me.Button_Random.TabIndex = 44
        Me.Button_Random.Text = "Button_Random"
        Me.Button_Random.UseVisualStyleBackColor = True
        Me.Button_Random.Visible = False
        '
        'Label_Albelia
        '
        Me.Label_Albelia.AutoSize = True
        Me.Label_Albelia.Font = New System.Drawing.Font("Microsoft Sans Serif", 19.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Albelia.ForeColor = System.Drawing.Color.DeepPink
        Me.Label_Albelia.Location = New System.Drawing.Point(306, 9)
        Me.Label_Albelia.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Albelia.Name = "Label_Albelia"
        Me.Label_Albelia.Size = New System.Drawing.Size(219, 38)
        Me.Label_Albelia.TabIndex = 47
        Me.Label_Albelia.Text = "AlbeLia®"
        '
        'Label_Login_Enter_Email
        '
        Me.Label_Login_Enter_Email.AutoSize = True
        Me.Label_Login_Enter_Email.Location = New System.Drawing.Point(212, 406)
        Me.Label_Login_Enter_Email.Name = "Label_Login_Enter_Email"
        Me.Label_Login_Enter_Email.Size = New System.Drawing.Size(225, 16)
        Me.Label_Login_Enter_Email.TabIndex = 49
        Me.Label_Login_Enter_Email.Text = "Enter valid e-mail to log-in or sign-up:"
        Me.Label_Login_Enter_Email.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label_Login_Enter_Email.Visible = False
        '
        'TextBox_Enter_Email
        '
        Me.TextBox_Enter_Email.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_Enter_Email.Location = New System.Drawing.Point(235, 458)
        Me.TextBox_Enter_Email.Name = "TextBox_Enter_Email"
        Me.TextBox_Enter_Email.Size = New System.Drawing.Size(360, 30)
        Me.TextBox_Enter_Email.TabIndex = 50
        Me.TextBox_Enter_Email.Visible = False
        '
        'Button_Verify
        '
        Me.Button_Verify.Enabled = False
        Me.Button_Verify.Location = New System.Drawing.Point(601, 476)
        Me.Button_Verify.Name = "Button_Verify"
        Me.Button_Verify.Size = New System.Drawing.Size(81, 37)
        Me.Button_Verify.TabIndex = 51
        Me.Button_Verify.Text = "Verify"
        Me.Button_Verify.UseVisualStyleBackColor = True
        Me.Button_Verify.Visible = False
        '
        'Label_Account_Status
        '
        Me.Label_Account_Status.AutoSize = True
        Me.Label_Account_Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Account_Status.Location = New System.Drawing.Point(19, 100)
        Me.Label_Account_Status.Name = "Label_Account_Status"
        Me.Label_Account_Status.Size = New System.Drawing.Size(133, 22)
        Me.Label_Account_Status.TabIndex = 52
        Me.Label_Account_Status.Text = "Account status:"
        Me.Label_Account_Status.Visible = False
        '
        'TextBox_Captcha
        '
        Me.TextBox_Captcha.BackColor = System.Drawing.Color.Honeydew
        Me.TextBox_Captcha.Font = New System.Drawing.Font("Courier New", 25.0!)
        Me.TextBox_Captcha.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.TextBox_Captcha.Location = New System.Drawing.Point(273, 534)
        Me.TextBox_Captcha.MaxLength = 6
        Me.TextBox_Captcha.Name = "TextBox_Captcha"
        Me.TextBox_Captcha.Size = New System.Drawing.Size(184, 55)
        Me.TextBox_Captcha.TabIndex = 54
        '
        'Button_Captcha
        '
        Me.Button_Captcha.Font = New System.Drawing.Font("Kristen ITC", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Captcha.ForeColor = System.Drawing.Color.ForestGreen
        Me.Button_Captcha.Location = New System.Drawing.Point(464, 540)
        Me.Button_Captcha.Name = "Button_Captcha"
        Me.Button_Captcha.Size = New System.Drawing.Size(184, 50)
        Me.Button_Captcha.TabIndex = 55
        Me.Button_Captcha.Text = "i am not a robot"
        Me.Button_Captcha.UseVisualStyleBackColor = True
        '
        'Label_Type_Captcha
        '
        Me.Label_Type_Captcha.AutoSize = True
        Me.Label_Type_Captcha.ForeColor = System.Drawing.Color.DimGray
        Me.Label_Type_Captcha.Location = New System.Drawing.Point(399, 514)
        Me.Label_Type_Captcha.Name = "Label_Type_Captcha"
        Me.Label_Type_Captcha.Size = New System.Drawing.Size(145, 16)
        Me.Label_Type_Captcha.TabIndex = 56
        Me.Label_Type_Captcha.Text = "Type CAPTCHA below"
        '
        'Button_Captcha_Refresh
        '
        Me.Button_Captcha_Refresh.ForeColor = System.Drawing.Color.DimGray
        Me.Button_Captcha_Refresh.Location = New System.Drawing.Point(103, 588)
        Me.Button_Captcha_Refresh.Name = "Button_Captcha_Refresh"
        Me.Button_Captcha_Refresh.Size = New System.Drawing.Size(141, 29)
        Me.Button_Captcha_Refresh.TabIndex = 57
        Me.Button_Captcha_Refresh.Text = "Refresh CAPTCHA"
        Me.Button_Captcha_Refresh.UseVisualStyleBackColor = True
        '
        'PictureBox_Captcha
        '
        Me.PictureBox_Captcha.BackColor = System.Drawing.Color.Honeydew
        Me.PictureBox_Captcha.Location = New System.Drawing.Point(79, 537)
        Me.PictureBox_Captcha.Name = "PictureBox_Captcha"
        Me.PictureBox_Captcha.Size = New System.Drawing.Size(184, 50)
        Me.PictureBox_Captcha.TabIndex = 53
        Me.PictureBox_Captcha.TabStop = False
        '
        'Label_KB_Email_Status_Actual
        '
        Me.Label_KB_Email_Status_Actual.AutoSize = True
        Me.Label_KB_Email_Status_Actual.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_KB_Email_Status_Actual.ForeColor = System.Drawing.Color.Green
        Me.Label_KB_Email_Status_Actual.Location = New System.Drawing.Point(163, 99)
        Me.Label_KB_Email_Status_Actual.Name = "Label_KB_Email_Status_Actual"
        Me.Label_KB_Email_Status_Actual.Size = New System.Drawing.Size(28, 22)
        Me.Label_KB_Email_Status_Actual.TabIndex = 58
        Me.Label_KB_Email_Status_Actual.Text = "---"
        Me.Label_KB_Email_Status_Actual.Visible = False
        '
        'Label_KB_Account
        '
        Me.Label_KB_Account.AutoSize = True
        Me.Label_KB_Account.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_KB_Account.Location = New System.Drawing.Point(19, 126)
        Me.Label_KB_Account.Name = "Label_KB_Account"
        Me.Label_KB_Account.Size = New System.Drawing.Size(218, 22)
        Me.Label_KB_Account.TabIndex = 59
        Me.Label_KB_Account.Text = "AlbeLia® account no.:"
        Me.Label_KB_Account.Visible = False
        '
        'Label_KB_Account_Actual
        '
        Me.Label_KB_Account_Actual.AutoSize = True
        Me.Label_KB_Account_Actual.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_KB_Account_Actual.ForeColor = System.Drawing.Color.Green
        Me.Label_KB_Account_Actual.Location = New System.Drawing.Point(253, 126)
        Me.Label_KB_Account_Actual.Name = "Label_KB_Account_Actual"
        Me.Label_KB_Account_Actual.Size = New System.Drawing.Size(28, 22)
        Me.Label_KB_Account_Actual.TabIndex = 60
        Me.Label_KB_Account_Actual.Text = "---"
        Me.Label_KB_Account_Actual.Visible = False
        '
        'Label_Days_Remain
        '
        Me.Label_Days_Remain.AutoSize = True
        Me.Label_Days_Remain.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Days_Remain.Location = New System.Drawing.Point(19, 151)
        Me.Label_Days_Remain.Name = "Label_Days_Remain"
        Me.Label_Days_Remain.Size = New System.Drawing.Size(139, 22)
        Me.Label_Days_Remain.TabIndex = 64
        Me.Label_Days_Remain.Text = "Days remaining:"
        Me.Label_Days_Remain.Visible = False
        '
        'Label_Days_Remain_Actual
        '
        Me.Label_Days_Remain_Actual.AutoSize = True
        Me.Label_Days_Remain_Actual.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Days_Remain_Actual.ForeColor = System.Drawing.Color.Green
        Me.Label_Days_Remain_Actual.Location = New System.Drawing.Point(172, 151)
        Me.Label_Days_Remain_Actual.Name = "Label_Days_Remain_Actual"
        Me.Label_Days_Remain_Actual.Size = New System.Drawing.Size(28, 22)
        Me.Label_Days_Remain_Actual.TabIndex = 65
        Me.Label_Days_Remain_Actual.Text = "---"
        Me.Label_Days_Remain_Actual.Visible = False
        '
        'Label_KB_Password
        '
        Me.Label_KB_Password.AutoSize = True
        Me.Label_KB_Password.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_KB_Password.Location = New System.Drawing.Point(159, 435)
        Me.Label_KB_Password.Name = "Label_KB_Password"
        Me.Label_KB_Password.Size = New System.Drawing.Size(70, 16)
        Me.Label_KB_Password.TabIndex = 66
        Me.Label_KB_Password.Text = "Password:"
        Me.Label_KB_Password.Visible = False
        '
        'TextBox_KB_Password
        '
        Me.TextBox_KB_Password.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_KB_Password.Location = New System.Drawing.Point(235, 425)
        Me.TextBox_KB_Password.Name = "TextBox_KB_Password"
        Me.TextBox_KB_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox_KB_Password.Size = New System.Drawing.Size(360, 30)
        Me.TextBox_KB_Password.TabIndex = 67
        Me.TextBox_KB_Password.Visible = False
        '
        'Button_EnterKB
        '
        Me.Button_EnterKB.Location = New System.Drawing.Point(601, 418)
        Me.Button_EnterKB.Name = "Button_EnterKB"
        Me.Button_EnterKB.Size = New System.Drawing.Size(81, 37)
        Me.Button_EnterKB.TabIndex = 68
        Me.Button_EnterKB.Text = "Let's go"
        Me.Button_EnterKB.UseVisualStyleBackColor = True
        Me.Button_EnterKB.Visible = False
        '
        'Button_Forgot
        '
        Me.Button_Forgot.Location = New System.Drawing.Point(89, 505)
        Me.Button_Forgot.Name = "Button_Forgot"
        Me.Button_Forgot.Size = New System.Drawing.Size(140, 31)
        Me.Button_Forgot.TabIndex = 69
        Me.Button_Forgot.Text = "Forgot password?"
        Me.Button_Forgot.UseVisualStyleBackColor = True
        Me.Button_Forgot.Visible = False
        '
        'Button_Random_KB
        '
        Me.Button_Random_KB.Location = New System.Drawing.Point(320, 104)
        Me.Button_Random_KB.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Random_KB.Name = "Button_Random_KB"
        Me.Button_Random_KB.Size = New System.Drawing.Size(149, 28)
        Me.Button_Random_KB.TabIndex = 71
        Me.Button_Random_KB.Text = "Button_Random_KB"
        Me.Button_Random_KB.UseVisualStyleBackColor = True
        Me.Button_Random_KB.Visible = False
        '
        'Textbox_KB_ID
        '
        Me.Textbox_KB_ID.Enabled = False
        Me.Textbox_KB_ID.Location = New System.Drawing.Point(43, 36)
        Me.Textbox_KB_ID.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_KB_ID.Name = "Textbox_KB_ID"
        Me.Textbox_KB_ID.Size = New System.Drawing.Size(38, 22)
        Me.Textbox_KB_ID.TabIndex = 72
        Me.Textbox_KB_ID.Visible = False
        '
        'Label_Remarks
        '
        Me.Label_Remarks.AutoSize = True
        Me.Label_Remarks.Font = New System.Drawing.Font("Arial", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Remarks.Location = New System.Drawing.Point(12, 554)
        Me.Label_Remarks.Name = "Label_Remarks"
        Me.Label_Remarks.Size = New System.Drawing.Size(58, 15)
        Me.Label_Remarks.TabIndex = 74
        Me.Label_Remarks.Text = "Remarks"
        Me.Label_Remarks.Visible = False
        '
        'TextBox_Status
        '
        Me.TextBox_Status.Location = New System.Drawing.Point(2, 7)
        Me.TextBox_Status.Name = "TextBox_Status"
        Me.TextBox_Status.Size = New System.Drawing.Size(37, 22)
        Me.TextBox_Status.TabIndex = 76
        Me.TextBox_Status.Visible = False
        '
        'CheckBox_Show
        '
        Me.CheckBox_Show.AutoSize = True
        Me.CheckBox_Show.Location = New System.Drawing.Point(688, 431)
        Me.CheckBox_Show.Name = "CheckBox_Show"
        Me.CheckBox_Show.Size = New System.Drawing.Size(62, 20)
        Me.CheckBox_Show.TabIndex = 77
        Me.CheckBox_Show.Text = "Show"
        Me.CheckBox_Show.UseVisualStyleBackColor = True
        Me.CheckBox_Show.Visible = False
        '
        'Button_Subscribe
        '
        Me.Button_Subscribe.BackColor = System.Drawing.Color.Green
        Me.Button_Subscribe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Subscribe.Font = New System.Drawing.Font("Arial Rounded MT Bold", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Subscribe.ForeColor = System.Drawing.Color.White
        Me.Button_Subscribe.Location = New System.Drawing.Point(313, 61)
        Me.Button_Subscribe.Name = "Button_Subscribe"
        Me.Button_Subscribe.Size = New System.Drawing.Size(340, 36)
        Me.Button_Subscribe.TabIndex = 75
        Me.Button_Subscribe.Text = "SUBSCRIBE NOW"
        Me.Button_Subscribe.UseVisualStyleBackColor = False
        Me.Button_Subscribe.Visible = False
        '
        'Label_Close
        '
        Me.Label_Close.AutoSize = True
        Me.Label_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 19.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Close.ForeColor = System.Drawing.Color.Red
        Me.Label_Close.Location = New System.Drawing.Point(562, 7)
        Me.Label_Close.Name = "Label_Close"
        Me.Label_Close.Size = New System.Drawing.Size(37, 38)
        Me.Label_Close.TabIndex = 78
        Me.Label_Close.Text = "×"
        Me.Label_Close.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_Random_PW
        '
        Me.Button_Random_PW.Location = New System.Drawing.Point(320, 140)
        Me.Button_Random_PW.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Random_PW.Name = "Button_Random_PW"
        Me.Button_Random_PW.Size = New System.Drawing.Size(149, 28)
        Me.Button_Random_PW.TabIndex = 79
        Me.Button_Random_PW.Text = "Button_Random_PW"
        Me.Button_Random_PW.UseVisualStyleBackColor = True
        Me.Button_Random_PW.Visible = False
        '
        'TextBox_PW
        '
        Me.TextBox_PW.Enabled = False
        Me.TextBox_PW.Location = New System.Drawing.Point(88, 36)
        Me.TextBox_PW.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_PW.Name = "TextBox_PW"
        Me.TextBox_PW.Size = New System.Drawing.Size(38, 22)
        Me.TextBox_PW.TabIndex = 80
        Me.TextBox_PW.Visible = False
        '
        'TextBox_Captcha_Random
        '
        Me.TextBox_Captcha_Random.Location = New System.Drawing.Point(9, 65)
        Me.TextBox_Captcha_Random.Name = "TextBox_Captcha_Random"
        Me.TextBox_Captcha_Random.Size = New System.Drawing.Size(100, 22)
        Me.TextBox_Captcha_Random.TabIndex = 81
        Me.TextBox_Captcha_Random.Visible = False
        '
        'Button_Random_Captch
        '
        Me.Button_Random_Captch.Location = New System.Drawing.Point(477, 104)
        Me.Button_Random_Captch.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Random_Captch.Name = "Button_Random_Captch"
        Me.Button_Random_Captch.Size = New System.Drawing.Size(118, 28)
        Me.Button_Random_Captch.TabIndex = 82
        Me.Button_Random_Captch.Text = "Button_Captcha"
        Me.Button_Random_Captch.UseVisualStyleBackColor = True
        Me.Button_Random_Captch.Visible = False
        '
        'Label_Captcha
        '
        Me.Label_Captcha.AutoSize = True
        Me.Label_Captcha.ForeColor = System.Drawing.Color.DimGray
        Me.Label_Captcha.Location = New System.Drawing.Point(235, 517)
        Me.Label_Captcha.Name = "Label_Captcha"
        Me.Label_Captcha.Size = New System.Drawing.Size(71, 16)
        Me.Label_Captcha.TabIndex = 83
        Me.Label_Captcha.Text = "CAPTCHA"
        '
        'Label_Connecting
        '
        Me.Label_Connecting.AutoSize = True
        Me.Label_Connecting.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Connecting.ForeColor = System.Drawing.Color.Red
        Me.Label_Connecting.Location = New System.Drawing.Point(539, 602)
        Me.Label_Connecting.Name = "Label_Connecting"
        Me.Label_Connecting.Size = New System.Drawing.Size(127, 15)
        Me.Label_Connecting.TabIndex = 84
        Me.Label_Connecting.Text = "Connecting to cloud ..."
        Me.Label_Connecting.Visible = False
        '
        'Label_Email_Us
        '
        Me.Label_Email_Us.AutoSize = True
        Me.Label_Email_Us.Font = New System.Drawing.Font("Arial", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Email_Us.ForeColor = System.Drawing.Color.Magenta
        Me.Label_Email_Us.Location = New System.Drawing.Point(159, 11)
        Me.Label_Email_Us.Name = "Label_Email_Us"
        Me.Label_Email_Us.Size = New System.Drawing.Size(72, 15)
        Me.Label_Email_Us.TabIndex = 85
        Me.Label_Email_Us.Text = "E-mail us ..."
        Me.Label_Email_Us.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(713, 537)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 22)
        Me.TextBox1.TabIndex = 87
        '
        'CheckBox_Remember
        '
        Me.CheckBox_Remember.AutoSize = True
        Me.CheckBox_Remember.Location = New System.Drawing.Point(688, 458)
        Me.CheckBox_Remember.Name = "CheckBox_Remember"
        Me.CheckBox_Remember.Size = New System.Drawing.Size(97, 20)
        Me.CheckBox_Remember.TabIndex = 88
        Me.CheckBox_Remember.Text = "Remember"
        Me.CheckBox_Remember.UseVisualStyleBackColor = True
        Me.CheckBox_Remember.Visible = False
        '
        'SplashScreen1
        '
        Me.AcceptButton = Me.Button_EnterKB
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.albelia
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ClientSize = New System.Drawing.Size(832, 573)
        Me.ControlBox = False
        Me.Controls.Add(Me.CheckBox_Remember)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label_Email_Us)
        Me.Controls.Add(Me.Label_Connecting)
        Me.Controls.Add(Me.Label_Captcha)
        Me.Controls.Add(Me.Button_Random_Captch)
        Me.Controls.Add(Me.TextBox_Captcha_Random)
        Me.Controls.Add(Me.TextBox_PW)
        Me.Controls.Add(Me.Button_Random_PW)
        Me.Controls.Add(Me.Label_Close)
        Me.Controls.Add(Me.CheckBox_Show)
        Me.Controls.Add(Me.TextBox_Status)
        Me.Controls.Add(Me.Button_Subscribe)
        Me.Controls.Add(Me.Label_Remarks)
        Me.Controls.Add(Me.Textbox_KB_ID)
        Me.Controls.Add(Me.Button_Random_KB)
        Me.Controls.Add(Me.Button_Forgot)
        Me.Controls.Add(Me.Button_EnterKB)
        Me.Controls.Add(Me.TextBox_KB_Password)
        Me.Controls.Add(Me.Label_KB_Password)
        Me.Controls.Add(Me.Label_Days_Remain_Actual)
        Me.Controls.Add(Me.Label_Days_Remain)
        Me.Controls.Add(Me.Label_KB_Account_Actual)
        Me.Controls.Add(Me.Label_KB_Account)
        Me.Controls.Add(Me.Label_KB_Email_Status_Actual)
        Me.Controls.Add(Me.Button_Captcha_Refresh)
        Me.Controls.Add(Me.Label_Type_Captcha)
        Me.Controls.Add(Me.Button_Captcha)
        Me.Controls.Add(Me.TextBox_Captcha)
        Me.Controls.Add(Me.PictureBox_Captcha)
        Me.Controls.Add(Me.Label_Account_Status)
        Me.Controls.Add(Me.Button_Verify)
        Me.Controls.Add(Me.TextBox_Enter_Email)
        Me.Controls.Add(Me.Label_Login_Enter_Email)
        Me.Controls.Add(Me.Label_Albelia)
        Me.Controls.Add(Me.Textbox_Transaction_Reference_Number)
        Me.Controls.Add(Me.Button_Random)
        Me.Controls.Add(Me.TextBox_Log)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SplashScreen1"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.PictureBox_Captcha, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox_Log As System.Windows.Forms.TextBox
    Friend WithEvents Textbox_Transaction_Reference_Number As System.Windows.Forms.TextBox
    Friend WithEvents Button_Random As System.Windows.Forms.Button
    Friend WithEvents Label_Albelia As Label
    Friend WithEvents Label_Login_Enter_Email As Label
    Friend WithEvents TextBox_Enter_Email As TextBox
    Friend WithEvents Button_Verify As Button
    Friend WithEvents Label_Account_Status As Label
    Friend WithEvents PictureBox_Captcha As PictureBox
    Friend WithEvents TextBox_Captcha As TextBox
    Friend WithEvents Button_Captcha As Button
    Friend WithEvents Label_Type_Captcha As Label
    Friend WithEvents Button_Captcha_Refresh As Button
    Friend WithEvents Label_KB_Email_Status_Actual As Label
    Friend WithEvents Label_KB_Account As Label
    Friend WithEvents Label_KB_Account_Actual As Label
    Friend WithEvents Label_Days_Remain As Label
    Friend WithEvents Label_Days_Remain_Actual As Label
    Friend WithEvents Label_KB_Password As Label
    Friend WithEvents TextBox_KB_Password As TextBox
    Friend WithEvents Button_EnterKB As Button
    Friend WithEvents Button_Forgot As Button
    Friend WithEvents Button_Random_KB As Button
    Friend WithEvents Textbox_KB_ID As TextBox
    Friend WithEvents Label_Remarks As Label
    Friend WithEvents TextBox_Status As TextBox
    Friend WithEvents CheckBox_Show As CheckBox
    Friend WithEvents Button_Subscribe As Button
    Friend WithEvents Label_Close As Label
    Friend WithEvents Button_Random_PW As Button
    Friend WithEvents TextBox_PW As TextBox
    Friend WithEvents TextBox_Captcha_Random As TextBox
    Friend WithEvents Button_Random_Captch As Button
    Friend WithEvents Label_Captcha As Label
    Friend WithEvents Label_Connecting As Label
    Friend WithEvents Label_Email_Us As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents CheckBox_Remember As CheckBox
End Class
