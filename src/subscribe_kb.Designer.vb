<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class subscribe_kb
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(subscribe_kb))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label_Amount_Subscription = New System.Windows.Forms.Label()
        Me.Button_Paypal = New System.Windows.Forms.Button()
        Me.Button_Gcash = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.RadioButton_12_Month = New System.Windows.Forms.RadioButton()
        Me.RadioButton_6_Month = New System.Windows.Forms.RadioButton()
        Me.RadioButton_1_Month = New System.Windows.Forms.RadioButton()
        Me.RadioButton_150_Units = New System.Windows.Forms.RadioButton()
        Me.RadioButton_100_Units = New System.Windows.Forms.RadioButton()
        Me.RadioButton_200_Units = New System.Windows.Forms.RadioButton()
        Me.Label_Select_Units = New System.Windows.Forms.Label()
        Me.RadioButton_500_Units = New System.Windows.Forms.RadioButton()
        Me.RadioButton_350_Units = New System.Windows.Forms.RadioButton()
        Me.RadioButton_450_Units = New System.Windows.Forms.RadioButton()
        Me.RadioButton_300_Units = New System.Windows.Forms.RadioButton()
        Me.RadioButton_400_Units = New System.Windows.Forms.RadioButton()
        Me.RadioButton_250_Units = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label_TRD = New System.Windows.Forms.Label()
        Me.Textbox_Transaction_Reference_Number = New System.Windows.Forms.TextBox()
        Me.Button_Random = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.BlueViolet
        Me.Label1.Location = New System.Drawing.Point(21, 566)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 25)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Pay via:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.BlueViolet
        Me.Label2.Location = New System.Drawing.Point(616, 566)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 25)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "or"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Firebrick
        Me.Label3.Location = New System.Drawing.Point(270, 477)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(483, 32)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Selected Subscription Amount:    Php"
        '
        'Label_Amount_Subscription
        '
        Me.Label_Amount_Subscription.AutoSize = True
        Me.Label_Amount_Subscription.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Amount_Subscription.ForeColor = System.Drawing.Color.DarkGreen
        Me.Label_Amount_Subscription.Location = New System.Drawing.Point(762, 477)
        Me.Label_Amount_Subscription.Name = "Label_Amount_Subscription"
        Me.Label_Amount_Subscription.Size = New System.Drawing.Size(0, 32)
        Me.Label_Amount_Subscription.TabIndex = 15
        '
        'Button_Paypal
        '
        Me.Button_Paypal.BackgroundImage = My.Resources.Resources.paypal_logo
        Me.Button_Paypal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Paypal.Enabled = False
        Me.Button_Paypal.Location = New System.Drawing.Point(768, 526)
        Me.Button_Paypal.Name = "Button_Paypal"
        Me.Button_Paypal.Size = New System.Drawing.Size(362, 110)
        Me.Button_Paypal.TabIndex = 11
        Me.Button_Paypal.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Button_Paypal.UseVisualStyleBackColor = True
        '
        'Button_Gcash
        '
        Me.Button_Gcash.BackgroundImage = CType(resources.GetObject("Button_Gcash.BackgroundImage"), System.Drawing.Image)
        Me.Button_Gcash.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Gcash.Enabled = False
        Me.Button_Gcash.Location = New System.Drawing.Point(138, 526)
        Me.Button_Gcash.Name = "Button_Gcash"
        Me.Button_Gcash.Size = New System.Drawing.Size(362, 110)
        Me.Button_Gcash.TabIndex = 10
        Me.Button_Gcash.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.RadioButton_12_Month)
        Me.GroupBox2.Controls.Add(Me.RadioButton_6_Month)
        Me.GroupBox2.Controls.Add(Me.RadioButton_1_Month)
        Me.GroupBox2.Location = New System.Drawing.Point(831, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(326, 180)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Green
        Me.Label4.Location = New System.Drawing.Point(22, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(234, 25)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Select number of months:"
        '
        'RadioButton_12_Month
        '
        Me.RadioButton_12_Month.AutoSize = True
        Me.RadioButton_12_Month.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_12_Month.Location = New System.Drawing.Point(27, 136)
        Me.RadioButton_12_Month.Name = "RadioButton_12_Month"
        Me.RadioButton_12_Month.Size = New System.Drawing.Size(238, 22)
        Me.RadioButton_12_Month.TabIndex = 2
        Me.RadioButton_12_Month.TabStop = True
        Me.RadioButton_12_Month.Text = "12 months (Less 10% discount)"
        Me.RadioButton_12_Month.UseVisualStyleBackColor = True
        '
        'RadioButton_6_Month
        '
        Me.RadioButton_6_Month.AutoSize = True
        Me.RadioButton_6_Month.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_6_Month.Location = New System.Drawing.Point(27, 98)
        Me.RadioButton_6_Month.Name = "RadioButton_6_Month"
        Me.RadioButton_6_Month.Size = New System.Drawing.Size(222, 22)
        Me.RadioButton_6_Month.TabIndex = 1
        Me.RadioButton_6_Month.TabStop = True
        Me.RadioButton_6_Month.Text = "6 months (Less 5% discount)"
        Me.RadioButton_6_Month.UseVisualStyleBackColor = True
        '
        'RadioButton_1_Month
        '
        Me.RadioButton_1_Month.AutoSize = True
        Me.RadioButton_1_Month.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_1_Month.Location = New System.Drawing.Point(27, 59)
        Me.RadioButton_1_Month.Name = "RadioButton_1_Month"
        Me.RadioButton_1_Month.Size = New System.Drawing.Size(83, 22)
        Me.RadioButton_1_Month.TabIndex = 0
        Me.RadioButton_1_Month.TabStop = True
        Me.RadioButton_1_Month.Text = "1 month"
        Me.RadioButton_1_Month.UseVisualStyleBackColor = True
        '
        'RadioButton_150_Units
        '
        Me.RadioButton_150_Units.AutoSize = True
        Me.RadioButton_150_Units.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_150_Units.Location = New System.Drawing.Point(29, 98)
        Me.RadioButton_150_Units.Name = "RadioButton_150_Units"
        Me.RadioButton_150_Units.Size = New System.Drawing.Size(182, 22)
        Me.RadioButton_150_Units.TabIndex = 1
        Me.RadioButton_150_Units.TabStop = True
        Me.RadioButton_150_Units.Text = "150 units (P300/month)"
        Me.RadioButton_150_Units.UseVisualStyleBackColor = True
        '
        'RadioButton_100_Units
        '
        Me.RadioButton_100_Units.AutoSize = True
        Me.RadioButton_100_Units.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_100_Units.Location = New System.Drawing.Point(29, 59)
        Me.RadioButton_100_Units.Name = "RadioButton_100_Units"
        Me.RadioButton_100_Units.Size = New System.Drawing.Size(251, 22)
        Me.RadioButton_100_Units.TabIndex = 0
        Me.RadioButton_100_Units.TabStop = True
        Me.RadioButton_100_Units.Text = "100 units (P250/month), minimum"
        Me.RadioButton_100_Units.UseVisualStyleBackColor = True
        '
        'RadioButton_200_Units
        '
        Me.RadioButton_200_Units.AutoSize = True
        Me.RadioButton_200_Units.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_200_Units.Location = New System.Drawing.Point(29, 136)
        Me.RadioButton_200_Units.Name = "RadioButton_200_Units"
        Me.RadioButton_200_Units.Size = New System.Drawing.Size(182, 22)
        Me.RadioButton_200_Units.TabIndex = 2
        Me.RadioButton_200_Units.TabStop = True
        Me.RadioButton_200_Units.Text = "200 units (P350/month)"
        Me.RadioButton_200_Units.UseVisualStyleBackColor = True
        '
        'Label_Select_Units
        '
        Me.Label_Select_Units.AutoSize = True
        Me.Label_Select_Units.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Select_Units.ForeColor = System.Drawing.Color.Green
        Me.Label_Select_Units.Location = New System.Drawing.Point(24, 18)
        Me.Label_Select_Units.Name = "Label_Select_Units"
        Me.Label_Select_Units.Size = New System.Drawing.Size(318, 25)
        Me.Label_Select_Units.TabIndex = 9
        Me.Label_Select_Units.Text = "Select subscription package below:"
        '
        'RadioButton_500_Units
        '
        Me.RadioButton_500_Units.AutoSize = True
        Me.RadioButton_500_Units.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_500_Units.Location = New System.Drawing.Point(574, 136)
        Me.RadioButton_500_Units.Name = "RadioButton_500_Units"
        Me.RadioButton_500_Units.Size = New System.Drawing.Size(182, 22)
        Me.RadioButton_500_Units.TabIndex = 8
        Me.RadioButton_500_Units.TabStop = True
        Me.RadioButton_500_Units.Text = "500 units (P650/month)"
        Me.RadioButton_500_Units.UseVisualStyleBackColor = True
        '
        'RadioButton_350_Units
        '
        Me.RadioButton_350_Units.AutoSize = True
        Me.RadioButton_350_Units.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_350_Units.Location = New System.Drawing.Point(329, 136)
        Me.RadioButton_350_Units.Name = "RadioButton_350_Units"
        Me.RadioButton_350_Units.Size = New System.Drawing.Size(182, 22)
        Me.RadioButton_350_Units.TabIndex = 5
        Me.RadioButton_350_Units.TabStop = True
        Me.RadioButton_350_Units.Text = "350 units (P500/month)"
        Me.RadioButton_350_Units.UseVisualStyleBackColor = True
        '
        'RadioButton_450_Units
        '
        Me.RadioButton_450_Units.AutoSize = True
        Me.RadioButton_450_Units.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_450_Units.Location = New System.Drawing.Point(574, 98)
        Me.RadioButton_450_Units.Name = "RadioButton_450_Units"
        Me.RadioButton_450_Units.Size = New System.Drawing.Size(182, 22)
        Me.RadioButton_450_Units.TabIndex = 7
        Me.RadioButton_450_Units.TabStop = True
        Me.RadioButton_450_Units.Text = "450 units (P600/month)"
        Me.RadioButton_450_Units.UseVisualStyleBackColor = True
        '
        'RadioButton_300_Units
        '
        Me.RadioButton_300_Units.AutoSize = True
        Me.RadioButton_300_Units.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_300_Units.Location = New System.Drawing.Point(329, 98)
        Me.RadioButton_300_Units.Name = "RadioButton_300_Units"
        Me.RadioButton_300_Units.Size = New System.Drawing.Size(182, 22)
        Me.RadioButton_300_Units.TabIndex = 4
        Me.RadioButton_300_Units.TabStop = True
        Me.RadioButton_300_Units.Text = "300 units (P450/month)"
        Me.RadioButton_300_Units.UseVisualStyleBackColor = True
        '
        'RadioButton_400_Units
        '
        Me.RadioButton_400_Units.AutoSize = True
        Me.RadioButton_400_Units.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_400_Units.Location = New System.Drawing.Point(574, 59)
        Me.RadioButton_400_Units.Name = "RadioButton_400_Units"
        Me.RadioButton_400_Units.Size = New System.Drawing.Size(182, 22)
        Me.RadioButton_400_Units.TabIndex = 6
        Me.RadioButton_400_Units.TabStop = True
        Me.RadioButton_400_Units.Text = "400 units (P550/month)"
        Me.RadioButton_400_Units.UseVisualStyleBackColor = True
        '
        'RadioButton_250_Units
        '
        Me.RadioButton_250_Units.AutoSize = True
        Me.RadioButton_250_Units.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_250_Units.Location = New System.Drawing.Point(329, 59)
        Me.RadioButton_250_Units.Name = "RadioButton_250_Units"
        Me.RadioButton_250_Units.Size = New System.Drawing.Size(182, 22)
        Me.RadioButton_250_Units.TabIndex = 3
        Me.RadioButton_250_Units.TabStop = True
        Me.RadioButton_250_Units.Text = "250 units (P400/month)"
        Me.RadioButton_250_Units.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton_250_Units)
        Me.GroupBox1.Controls.Add(Me.RadioButton_400_Units)
        Me.GroupBox1.Controls.Add(Me.RadioButton_300_Units)
        Me.GroupBox1.Controls.Add(Me.RadioButton_450_Units)
        Me.GroupBox1.Controls.Add(Me.RadioButton_350_Units)
        Me.GroupBox1.Controls.Add(Me.RadioButton_500_Units)
        Me.GroupBox1.Controls.Add(Me.Label_Select_Units)
        Me.GroupBox1.Controls.Add(Me.RadioButton_200_Units)
        Me.GroupBox1.Controls.Add(Me.RadioButton_100_Units)
        Me.GroupBox1.Controls.Add(Me.RadioButton_150_Units)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(812, 180)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 448)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 16)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Days Remaining:"
        '
        'Label_TRD
        '
        Me.Label_TRD.AutoSize = True
        Me.Label_TRD.Location = New System.Drawing.Point(150, 448)
        Me.Label_TRD.Name = "Label_TRD"
        Me.Label_TRD.Size = New System.Drawing.Size(14, 16)
        Me.Label_TRD.TabIndex = 22
        Me.Label_TRD.Text = "0"
        '
        'Textbox_Transaction_Reference_Number
        '
        Me.Textbox_Transaction_Reference_Number.Location = New System.Drawing.Point(12, 479)
        Me.Textbox_Transaction_Reference_Number.Name = "Textbox_Transaction_Reference_Number"
        Me.Textbox_Transaction_Reference_Number.Size = New System.Drawing.Size(100, 22)
        Me.Textbox_Transaction_Reference_Number.TabIndex = 23
        Me.Textbox_Transaction_Reference_Number.Visible = False
        '
        'Button_Random
        '
        Me.Button_Random.Location = New System.Drawing.Point(9, 508)
        Me.Button_Random.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Random.Name = "Button_Random"
        Me.Button_Random.Size = New System.Drawing.Size(122, 28)
        Me.Button_Random.TabIndex = 45
        Me.Button_Random.Text = "Button_Random"
        Me.Button_Random.UseVisualStyleBackColor = True
        Me.Button_Random.Visible = False
        '
        'subscribe_kb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.albelia
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ClientSize = New System.Drawing.Size(1171, 652)
        Me.Controls.Add(Me.Button_Random)
        Me.Controls.Add(Me.Textbox_Transaction_Reference_Number)
        Me.Controls.Add(Me.Label_TRD)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label_Amount_Subscription)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button_Paypal)
        Me.Controls.Add(Me.Button_Gcash)
        Me.Controls.Add(Me.GroupBox1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "subscribe_kb"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Subscribe (AlbeLia®)"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_Gcash As Button
    Friend WithEvents Button_Paypal As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label_Amount_Subscription As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents RadioButton_12_Month As RadioButton
    Friend WithEvents RadioButton_6_Month As RadioButton
    Friend WithEvents RadioButton_1_Month As RadioButton
    Friend WithEvents Label4 As Label
    Friend WithEvents RadioButton_150_Units As RadioButton
    Friend WithEvents RadioButton_100_Units As RadioButton
    Friend WithEvents RadioButton_200_Units As RadioButton
    Friend WithEvents Label_Select_Units As Label
    Friend WithEvents RadioButton_500_Units As RadioButton
    Friend WithEvents RadioButton_350_Units As RadioButton
    Friend WithEvents RadioButton_450_Units As RadioButton
    Friend WithEvents RadioButton_300_Units As RadioButton
    Friend WithEvents RadioButton_400_Units As RadioButton
    Friend WithEvents RadioButton_250_Units As RadioButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label_TRD As Label
    Friend WithEvents Textbox_Transaction_Reference_Number As TextBox
    Friend WithEvents Button_Random As Button
End Class
