<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Emailus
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Emailus))
        Me.TextBox_Subject = New System.Windows.Forms.TextBox()
        Me.Label_Subject = New System.Windows.Forms.Label()
        Me.Label_Message = New System.Windows.Forms.Label()
        Me.Button_Send = New System.Windows.Forms.Button()
        Me.Label_Captcha = New System.Windows.Forms.Label()
        Me.Button_Captcha_Refresh = New System.Windows.Forms.Button()
        Me.Label_Type_Captcha = New System.Windows.Forms.Label()
        Me.Button_Captcha = New System.Windows.Forms.Button()
        Me.TextBox_Captcha = New System.Windows.Forms.TextBox()
        Me.PictureBox_Captcha = New System.Windows.Forms.PictureBox()
        Me.Textbox_Transaction_Reference_Number = New System.Windows.Forms.TextBox()
        Me.Button_Random_Captch = New System.Windows.Forms.Button()
        Me.Button_Random = New System.Windows.Forms.Button()
        Me.TextBox_Captcha_Random = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label_sending = New System.Windows.Forms.Label()
        Me.RichTextBox_Content = New System.Windows.Forms.RichTextBox()
        CType(Me.PictureBox_Captcha, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox_Subject
        '
        Me.TextBox_Subject.BackColor = System.Drawing.Color.LavenderBlush
        Me.TextBox_Subject.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_Subject.Location = New System.Drawing.Point(106, 62)
        Me.TextBox_Subject.MaxLength = 100
        Me.TextBox_Subject.Name = "TextBox_Subject"
        Me.TextBox_Subject.Size = New System.Drawing.Size(755, 30)
        Me.TextBox_Subject.TabIndex = 127
        '
        'Label_Subject
        '
        Me.Label_Subject.AutoSize = True
        Me.Label_Subject.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Subject.ForeColor = System.Drawing.Color.Blue
        Me.Label_Subject.Location = New System.Drawing.Point(16, 67)
        Me.Label_Subject.Name = "Label_Subject"
        Me.Label_Subject.Size = New System.Drawing.Size(84, 25)
        Me.Label_Subject.TabIndex = 129
        Me.Label_Subject.Text = "Subject:"
        '
        'Label_Message
        '
        Me.Label_Message.AutoSize = True
        Me.Label_Message.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Message.ForeColor = System.Drawing.Color.Blue
        Me.Label_Message.Location = New System.Drawing.Point(16, 117)
        Me.Label_Message.Name = "Label_Message"
        Me.Label_Message.Size = New System.Drawing.Size(99, 25)
        Me.Label_Message.TabIndex = 130
        Me.Label_Message.Text = "Message:"
        '
        'Button_Send
        '
        Me.Button_Send.Enabled = False
        Me.Button_Send.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Send.ForeColor = System.Drawing.Color.Blue
        Me.Button_Send.Location = New System.Drawing.Point(324, 570)
        Me.Button_Send.Name = "Button_Send"
        Me.Button_Send.Size = New System.Drawing.Size(222, 57)
        Me.Button_Send.TabIndex = 131
        Me.Button_Send.Text = "Send"
        Me.Button_Send.UseVisualStyleBackColor = True
        '
        'Label_Captcha
        '
        Me.Label_Captcha.AutoSize = True
        Me.Label_Captcha.ForeColor = System.Drawing.Color.DimGray
        Me.Label_Captcha.Location = New System.Drawing.Point(207, 463)
        Me.Label_Captcha.Name = "Label_Captcha"
        Me.Label_Captcha.Size = New System.Drawing.Size(71, 16)
        Me.Label_Captcha.TabIndex = 137
        Me.Label_Captcha.Text = "CAPTCHA"
        '
        'Button_Captcha_Refresh
        '
        Me.Button_Captcha_Refresh.ForeColor = System.Drawing.Color.DimGray
        Me.Button_Captcha_Refresh.Location = New System.Drawing.Point(174, 536)
        Me.Button_Captcha_Refresh.Name = "Button_Captcha_Refresh"
        Me.Button_Captcha_Refresh.Size = New System.Drawing.Size(141, 29)
        Me.Button_Captcha_Refresh.TabIndex = 136
        Me.Button_Captcha_Refresh.Text = "Refresh CAPTCHA"
        Me.Button_Captcha_Refresh.UseVisualStyleBackColor = True
        '
        'Label_Type_Captcha
        '
        Me.Label_Type_Captcha.AutoSize = True
        Me.Label_Type_Captcha.ForeColor = System.Drawing.Color.DimGray
        Me.Label_Type_Captcha.Location = New System.Drawing.Point(371, 460)
        Me.Label_Type_Captcha.Name = "Label_Type_Captcha"
        Me.Label_Type_Captcha.Size = New System.Drawing.Size(145, 16)
        Me.Label_Type_Captcha.TabIndex = 135
        Me.Label_Type_Captcha.Text = "Type CAPTCHA below"
        '
        'Button_Captcha
        '
        Me.Button_Captcha.Font = New System.Drawing.Font("Kristen ITC", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Captcha.ForeColor = System.Drawing.Color.Blue
        Me.Button_Captcha.Location = New System.Drawing.Point(535, 488)
        Me.Button_Captcha.Name = "Button_Captcha"
        Me.Button_Captcha.Size = New System.Drawing.Size(184, 50)
        Me.Button_Captcha.TabIndex = 134
        Me.Button_Captcha.Text = "i am not a robot"
        Me.Button_Captcha.UseVisualStyleBackColor = True
        '
        'TextBox_Captcha
        '
        Me.TextBox_Captcha.BackColor = System.Drawing.Color.Honeydew
        Me.TextBox_Captcha.Font = New System.Drawing.Font("Courier New", 25.0!)
        Me.TextBox_Captcha.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.TextBox_Captcha.Location = New System.Drawing.Point(344, 482)
        Me.TextBox_Captcha.MaxLength = 6
        Me.TextBox_Captcha.Name = "TextBox_Captcha"
        Me.TextBox_Captcha.Size = New System.Drawing.Size(184, 55)
        Me.TextBox_Captcha.TabIndex = 133
        '
        'PictureBox_Captcha
        '
        Me.PictureBox_Captcha.BackColor = System.Drawing.Color.Honeydew
        Me.PictureBox_Captcha.Location = New System.Drawing.Point(150, 485)
        Me.PictureBox_Captcha.Name = "PictureBox_Captcha"
        Me.PictureBox_Captcha.Size = New System.Drawing.Size(184, 50)
        Me.PictureBox_Captcha.TabIndex = 132
        Me.PictureBox_Captcha.TabStop = False
        '
        'Textbox_Transaction_Reference_Number
        '
        Me.Textbox_Transaction_Reference_Number.Enabled = False
        Me.Textbox_Transaction_Reference_Number.Location = New System.Drawing.Point(111, 587)
        Me.Textbox_Transaction_Reference_Number.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Transaction_Reference_Number.Name = "Textbox_Transaction_Reference_Number"
        Me.Textbox_Transaction_Reference_Number.Size = New System.Drawing.Size(36, 22)
        Me.Textbox_Transaction_Reference_Number.TabIndex = 138
        Me.Textbox_Transaction_Reference_Number.Visible = False
        '
        'Button_Random_Captch
        '
        Me.Button_Random_Captch.Location = New System.Drawing.Point(13, 555)
        Me.Button_Random_Captch.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Random_Captch.Name = "Button_Random_Captch"
        Me.Button_Random_Captch.Size = New System.Drawing.Size(87, 28)
        Me.Button_Random_Captch.TabIndex = 139
        Me.Button_Random_Captch.Text = "Button_Captch"
        Me.Button_Random_Captch.UseVisualStyleBackColor = True
        Me.Button_Random_Captch.Visible = False
        '
        'Button_Random
        '
        Me.Button_Random.Location = New System.Drawing.Point(16, 584)
        Me.Button_Random.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Random.Name = "Button_Random"
        Me.Button_Random.Size = New System.Drawing.Size(87, 28)
        Me.Button_Random.TabIndex = 140
        Me.Button_Random.Text = "Button_Random"
        Me.Button_Random.UseVisualStyleBackColor = True
        Me.Button_Random.Visible = False
        '
        'TextBox_Captcha_Random
        '
        Me.TextBox_Captcha_Random.Location = New System.Drawing.Point(107, 558)
        Me.TextBox_Captcha_Random.Name = "TextBox_Captcha_Random"
        Me.TextBox_Captcha_Random.Size = New System.Drawing.Size(40, 22)
        Me.TextBox_Captcha_Random.TabIndex = 141
        Me.TextBox_Captcha_Random.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Fuchsia
        Me.Label1.Location = New System.Drawing.Point(64, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(225, 25)
        Me.Label1.TabIndex = 142
        Me.Label1.Text = "support@helpdesk.example"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(16, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 25)
        Me.Label2.TabIndex = 143
        Me.Label2.Text = "To:"
        '
        'Label_sending
        '
        Me.Label_sending.AutoSize = True
        Me.Label_sending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_sending.ForeColor = System.Drawing.Color.Red
        Me.Label_sending.Location = New System.Drawing.Point(717, 607)
        Me.Label_sending.Name = "Label_sending"
        Me.Label_sending.Size = New System.Drawing.Size(145, 18)
        Me.Label_sending.TabIndex = 144
        Me.Label_sending.Text = "Sending your email..."
        Me.Label_sending.Visible = False
        '
        'RichTextBox_Content
        '
        Me.RichTextBox_Content.BackColor = System.Drawing.Color.LavenderBlush
        Me.RichTextBox_Content.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox_Content.Location = New System.Drawing.Point(21, 145)
        Me.RichTextBox_Content.MaxLength = 1500
        Me.RichTextBox_Content.Name = "RichTextBox_Content"
        Me.RichTextBox_Content.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox_Content.Size = New System.Drawing.Size(840, 302)
        Me.RichTextBox_Content.TabIndex = 145
        Me.RichTextBox_Content.Text = ""
        '
        'Emailus
        '
        Me.AcceptButton = Me.Button_Send
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.ClientSize = New System.Drawing.Size(882, 653)
        Me.Controls.Add(Me.RichTextBox_Content)
        Me.Controls.Add(Me.Label_sending)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox_Captcha_Random)
        Me.Controls.Add(Me.Button_Random)
        Me.Controls.Add(Me.Button_Random_Captch)
        Me.Controls.Add(Me.Textbox_Transaction_Reference_Number)
        Me.Controls.Add(Me.Label_Captcha)
        Me.Controls.Add(Me.Button_Captcha_Refresh)
        Me.Controls.Add(Me.Label_Type_Captcha)
        Me.Controls.Add(Me.Button_Captcha)
        Me.Controls.Add(Me.TextBox_Captcha)
        Me.Controls.Add(Me.PictureBox_Captcha)
        Me.Controls.Add(Me.Button_Send)
        Me.Controls.Add(Me.Label_Message)
        Me.Controls.Add(Me.Label_Subject)
        Me.Controls.Add(Me.TextBox_Subject)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Emailus"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "AlbeLia® - Email Us"
        CType(Me.PictureBox_Captcha, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox_Subject As TextBox
    Friend WithEvents Label_Subject As Label
    Friend WithEvents Label_Message As Label
    Friend WithEvents Button_Send As Button
    Friend WithEvents Label_Captcha As Label
    Friend WithEvents Button_Captcha_Refresh As Button
    Friend WithEvents Label_Type_Captcha As Label
    Friend WithEvents Button_Captcha As Button
    Friend WithEvents TextBox_Captcha As TextBox
    Friend WithEvents PictureBox_Captcha As PictureBox
    Friend WithEvents Textbox_Transaction_Reference_Number As TextBox
    Friend WithEvents Button_Random_Captch As Button
    Friend WithEvents Button_Random As Button
    Friend WithEvents TextBox_Captcha_Random As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label_sending As Label
    Friend WithEvents RichTextBox_Content As RichTextBox
End Class
