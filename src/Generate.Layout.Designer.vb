Partial Class Generate
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Generate))
        Me.TextBox_Log = New System.Windows.Forms.TextBox()
        Me.Button_Generate_Bill = New System.Windows.Forms.Button()
        Me.DateTimePickerTD = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePickerFMY = New System.Windows.Forms.DateTimePicker()
        Me.TextBox_Account_Number = New System.Windows.Forms.TextBox()
        Me.TextBox_Total_Unpaid = New System.Windows.Forms.TextBox()
        Me.Button_Export_To_Notepad = New System.Windows.Forms.Button()
        Me.Button_Generate_SOA = New System.Windows.Forms.Button()
        Me.TextBox_Advance_Payment = New System.Windows.Forms.TextBox()
        Me.TextBox_Balance = New System.Windows.Forms.TextBox()
        Me.Button_Generate_Owner = New System.Windows.Forms.Button()
        Me.Button_Generate_Collectibles = New System.Windows.Forms.Button()
        Me.Button_Generate_Previous_Water_Meter_Reading = New System.Windows.Forms.Button()
        Me.Button_Generate_Vehicles = New System.Windows.Forms.Button()
        Me.Button_Generate_Expenses = New System.Windows.Forms.Button()
        Me.Button_Generate_Previous_Electricity_Meter_Reading = New System.Windows.Forms.Button()
        Me.Button_Generate_Tenant = New System.Windows.Forms.Button()
        Me.Label_Generate = New System.Windows.Forms.Label()
        Me.Button_Generate_SOA_Screen = New System.Windows.Forms.Button()
        Me.Button_Generate_Bill_Screen = New System.Windows.Forms.Button()
        Me.TextBox_To_Notepad = New System.Windows.Forms.TextBox()
        Me.TextBox_Total_Balance = New System.Windows.Forms.TextBox()
        Me.Button_Email_Billing = New System.Windows.Forms.Button()
        Me.Button_Send_BS = New System.Windows.Forms.Button()
        Me.TextBox_Log_Email_BS = New System.Windows.Forms.TextBox()
        Me.Label_TSR = New System.Windows.Forms.Label()
        Me.Label_SR = New System.Windows.Forms.Label()
        Me.Label_ES = New System.Windows.Forms.Label()
        Me.Label_Sent = New System.Windows.Forms.Label()
        Me.Label_Sending = New System.Windows.Forms.Label()
        Me.Button_Email_Memo = New System.Windows.Forms.Button()
        Me.TextBox_Log_Memo = New System.Windows.Forms.TextBox()
        Me.Label_Subject = New System.Windows.Forms.Label()
        Me.TextBox_Subject = New System.Windows.Forms.TextBox()
        Me.Label_Memo_Number = New System.Windows.Forms.Label()
        Me.TextBox_Memo_Number = New System.Windows.Forms.TextBox()
        Me.Label_Content = New System.Windows.Forms.Label()
        Me.TextBox_Content = New System.Windows.Forms.TextBox()
        Me.Label_Date = New System.Windows.Forms.Label()
        Me.TextBox_Date = New System.Windows.Forms.TextBox()
        Me.Button_Send_Memo = New System.Windows.Forms.Button()
        Me.Button_Cancel = New System.Windows.Forms.Button()
        Me.Button_MRB = New System.Windows.Forms.Button()
        Me.Textbox_Transaction_Reference_Number = New System.Windows.Forms.TextBox()
        Me.Button_Random = New System.Windows.Forms.Button()
        Me.TextBox1_Log = New System.Windows.Forms.TextBox()
        Me.Button_Payment_Summary = New System.Windows.Forms.Button()
        Me.Label_To = New System.Windows.Forms.Label()
        Me.Label_From = New System.Windows.Forms.Label()
        Me.DateTimePicker_End = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker_Start = New System.Windows.Forms.DateTimePicker()
        Me.DataGridView_Generate = New System.Windows.Forms.DataGridView()
        Me.Selected = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CheckBox_Select_All = New System.Windows.Forms.CheckBox()
        Me.TextBox_Search_All = New System.Windows.Forms.TextBox()
        Me.CheckBox_Search_All_byLastName = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Search_All_byAccountNumber = New System.Windows.Forms.CheckBox()
        Me.GroupBox_Date_Range_Filter = New System.Windows.Forms.GroupBox()
        Me.RadioButton_Manual = New System.Windows.Forms.RadioButton()
        Me.RadioButton_FTVB = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Last_Year = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Yesterday = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Last_Week = New System.Windows.Forms.RadioButton()
        Me.RadioButton_This_Week = New System.Windows.Forms.RadioButton()
        Me.RadioButton_This_Year = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Last_Month = New System.Windows.Forms.RadioButton()
        Me.RadioButton_This_Month = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Today = New System.Windows.Forms.RadioButton()
        Me.GroupBox_Select_Manually = New System.Windows.Forms.GroupBox()
        Me.Button_OT_History = New System.Windows.Forms.Button()
        Me.CheckBox_Include_Past_Owner = New System.Windows.Forms.CheckBox()
        Me.Button_Payment_History = New System.Windows.Forms.Button()
        Me.Button_OMI_History = New System.Windows.Forms.Button()
        Me.TextBox_Unit_Number_Temp = New System.Windows.Forms.TextBox()
        Me.Button_MFB = New System.Windows.Forms.Button()
        Me.Button_NTF = New System.Windows.Forms.Button()
        Me.Button_Generate_Other_Income = New System.Windows.Forms.Button()
        Me.Button_Subsc_Hist = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox_DVG_Generate = New System.Windows.Forms.GroupBox()
        Me.Button_Clear_Search_All = New System.Windows.Forms.Button()
        Me.Button_Search_All = New System.Windows.Forms.Button()
        CType(Me.DataGridView_Generate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_Date_Range_Filter.SuspendLayout()
        Me.GroupBox_Select_Manually.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox_DVG_Generate.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox_Log
        '
        Me.TextBox_Log.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox_Log.Location = New System.Drawing.Point(281, 435)
        Me.TextBox_Log.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Log.Multiline = True
        Me.TextBox_Log.Name = "TextBox_Log"
        Me.TextBox_Log.ReadOnly = True
        Me.TextBox_Log.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Log.Size = New System.Drawing.Size(1125, 374)
        Me.TextBox_Log.TabIndex = 88
        Me.TextBox_Log.WordWrap = False
        '
        'Button_Generate_Bill
        '
        Me.Button_Generate_Bill.Location = New System.Drawing.Point(4, 7)
        Me.Button_Generate_Bill.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Generate_Bill.Name = "Button_Generate_Bill"
        Me.Button_Generate_Bill.Size = New System.Drawing.Size(239, 28)
        Me.Button_Generate_Bill.TabIndex = 89
        Me.Button_Generate_Bill.Text = "Billing Statement (to file)"
        Me.Button_Generate_Bill.UseVisualStyleBackColor = True
        '
        'DateTimePickerTD
        '
        Me.DateTimePickerTD.Location = New System.Drawing.Point(1302, 37)
        Me.DateTimePickerTD.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePickerTD.Name = "DateTimePickerTD"
        Me.DateTimePickerTD.Size = New System.Drawing.Size(55, 22)
        Me.DateTimePickerTD.TabIndex = 90
        Me.DateTimePickerTD.Visible = False
        '
        'DateTimePickerFMY
        '
        Me.DateTimePickerFMY.Location = New System.Drawing.Point(1231, 35)
        Me.DateTimePickerFMY.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePickerFMY.Name = "DateTimePickerFMY"
        Me.DateTimePickerFMY.Size = New System.Drawing.Size(55, 22)
        Me.DateTimePickerFMY.TabIndex = 91
        Me.DateTimePickerFMY.Visible = False
        '
        'TextBox_Account_Number
        '
        Me.TextBox_Account_Number.Location = New System.Drawing.Point(1306, 7)
        Me.TextBox_Account_Number.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Account_Number.Name = "TextBox_Account_Number"
        Me.TextBox_Account_Number.Size = New System.Drawing.Size(29, 22)
        Me.TextBox_Account_Number.TabIndex = 92
        Me.TextBox_Account_Number.Visible = False
        '
        'TextBox_Total_Unpaid
        '
        Me.TextBox_Total_Unpaid.Location = New System.Drawing.Point(1343, 7)
        Me.TextBox_Total_Unpaid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Total_Unpaid.Name = "TextBox_Total_Unpaid"
        Me.TextBox_Total_Unpaid.Size = New System.Drawing.Size(29, 22)
        Me.TextBox_Total_Unpaid.TabIndex = 93
        Me.TextBox_Total_Unpaid.Visible = False
        '
        'Button_Export_To_Notepad
        '
        Me.Button_Export_To_Notepad.Location = New System.Drawing.Point(1210, 404)
        Me.Button_Export_To_Notepad.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Export_To_Notepad.Name = "Button_Export_To_Notepad"
        Me.Button_Export_To_Notepad.Size = New System.Drawing.Size(188, 28)
        Me.Button_Export_To_Notepad.TabIndex = 94
        Me.Button_Export_To_Notepad.Text = "Export this to NOTEPAD"
        Me.Button_Export_To_Notepad.UseVisualStyleBackColor = True
        '
        'Button_Generate_SOA
        '
        Me.Button_Generate_SOA.Location = New System.Drawing.Point(4, 36)
        Me.Button_Generate_SOA.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Generate_SOA.Name = "Button_Generate_SOA"
        Me.Button_Generate_SOA.Size = New System.Drawing.Size(239, 28)
        Me.Button_Generate_SOA.TabIndex = 97
        Me.Button_Generate_SOA.Text = "Statement of Account (to file)"
        Me.Button_Generate_SOA.UseVisualStyleBackColor = True
        '
        'TextBox_Advance_Payment
        '
        Me.TextBox_Advance_Payment.Location = New System.Drawing.Point(1269, 5)
        Me.TextBox_Advance_Payment.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Advance_Payment.Name = "TextBox_Advance_Payment"
        Me.TextBox_Advance_Payment.Size = New System.Drawing.Size(29, 22)
        Me.TextBox_Advance_Payment.TabIndex = 99
        Me.TextBox_Advance_Payment.Visible = False
        '
        'TextBox_Balance
        '
        Me.TextBox_Balance.Location = New System.Drawing.Point(1231, 4)
        Me.TextBox_Balance.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Balance.Name = "TextBox_Balance"
        Me.TextBox_Balance.Size = New System.Drawing.Size(29, 22)
        Me.TextBox_Balance.TabIndex = 100
        Me.TextBox_Balance.Visible = False
        '
        'Button_Generate_Owner
        '
        Me.Button_Generate_Owner.Location = New System.Drawing.Point(4, 181)
        Me.Button_Generate_Owner.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Generate_Owner.Name = "Button_Generate_Owner"
        Me.Button_Generate_Owner.Size = New System.Drawing.Size(239, 28)
        Me.Button_Generate_Owner.TabIndex = 101
        Me.Button_Generate_Owner.Text = "Owner Profile"
        Me.Button_Generate_Owner.UseVisualStyleBackColor = True
        '
        'Button_Generate_Collectibles
        '
        Me.Button_Generate_Collectibles.Location = New System.Drawing.Point(4, 94)
        Me.Button_Generate_Collectibles.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Generate_Collectibles.Name = "Button_Generate_Collectibles"
        Me.Button_Generate_Collectibles.Size = New System.Drawing.Size(239, 28)
        Me.Button_Generate_Collectibles.TabIndex = 102
        Me.Button_Generate_Collectibles.Text = "Collectibles Summary"
        Me.Button_Generate_Collectibles.UseVisualStyleBackColor = True
        '
        'Button_Generate_Previous_Water_Meter_Reading
        '
        Me.Button_Generate_Previous_Water_Meter_Reading.BackColor = System.Drawing.Color.Transparent
        Me.Button_Generate_Previous_Water_Meter_Reading.Location = New System.Drawing.Point(4, 122)
        Me.Button_Generate_Previous_Water_Meter_Reading.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Generate_Previous_Water_Meter_Reading.Name = "Button_Generate_Previous_Water_Meter_Reading"
        Me.Button_Generate_Previous_Water_Meter_Reading.Size = New System.Drawing.Size(239, 28)
        Me.Button_Generate_Previous_Water_Meter_Reading.TabIndex = 103
        Me.Button_Generate_Previous_Water_Meter_Reading.Text = "Previous Water Meter Reading"
        Me.Button_Generate_Previous_Water_Meter_Reading.UseVisualStyleBackColor = False
        '
        'Button_Generate_Vehicles
        '
        Me.Button_Generate_Vehicles.BackColor = System.Drawing.Color.Transparent
        Me.Button_Generate_Vehicles.Location = New System.Drawing.Point(4, 93)
        Me.Button_Generate_Vehicles.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Generate_Vehicles.Name = "Button_Generate_Vehicles"
        Me.Button_Generate_Vehicles.Size = New System.Drawing.Size(239, 28)
        Me.Button_Generate_Vehicles.TabIndex = 104
        Me.Button_Generate_Vehicles.Text = "Vehicles for Pay Parking"
        Me.Button_Generate_Vehicles.UseVisualStyleBackColor = False
        '
        'Button_Generate_Expenses
        '
        Me.Button_Generate_Expenses.Location = New System.Drawing.Point(4, 7)
        Me.Button_Generate_Expenses.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Generate_Expenses.Name = "Button_Generate_Expenses"
        Me.Button_Generate_Expenses.Size = New System.Drawing.Size(239, 28)
        Me.Button_Generate_Expenses.TabIndex = 105
        Me.Button_Generate_Expenses.Text = "Gross Expenses Summary"
        Me.Button_Generate_Expenses.UseVisualStyleBackColor = True
        '
        'Button_Generate_Previous_Electricity_Meter_Reading
        '
        Me.Button_Generate_Previous_Electricity_Meter_Reading.BackColor = System.Drawing.Color.Transparent
        Me.Button_Generate_Previous_Electricity_Meter_Reading.Location = New System.Drawing.Point(4, 151)
        Me.Button_Generate_Previous_Electricity_Meter_Reading.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Generate_Previous_Electricity_Meter_Reading.Name = "Button_Generate_Previous_Electricity_Meter_Reading"
        Me.Button_Generate_Previous_Electricity_Meter_Reading.Size = New System.Drawing.Size(239, 28)
        Me.Button_Generate_Previous_Electricity_Meter_Reading.TabIndex = 106
        Me.Button_Generate_Previous_Electricity_Meter_Reading.Text = "Previous Electricity Meter Reading"
        Me.Button_Generate_Previous_Electricity_Meter_Reading.UseVisualStyleBackColor = False
        '
        'Button_Generate_Tenant
        '
        Me.Button_Generate_Tenant.Location = New System.Drawing.Point(4, 210)
        Me.Button_Generate_Tenant.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Generate_Tenant.Name = "Button_Generate_Tenant"
        Me.Button_Generate_Tenant.Size = New System.Drawing.Size(239, 28)
        Me.Button_Generate_Tenant.TabIndex = 107
        Me.Button_Generate_Tenant.Text = "Tenant Profile"
        Me.Button_Generate_Tenant.UseVisualStyleBackColor = True
        '
        'Label_Generate
        '
        Me.Label_Generate.AutoSize = True
        Me.Label_Generate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Generate.ForeColor = System.Drawing.Color.Green
        Me.Label_Generate.Location = New System.Drawing.Point(16, 16)
        Me.Label_Generate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Generate.Name = "Label_Generate"
        Me.Label_Generate.Size = New System.Drawing.Size(108, 25)
        Me.Label_Generate.TabIndex = 108
        Me.Label_Generate.Text = "Generate:"
        '
        'Button_Generate_SOA_Screen
        '
        Me.Button_Generate_SOA_Screen.Location = New System.Drawing.Point(4, 94)
        Me.Button_Generate_SOA_Screen.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Generate_SOA_Screen.Name = "Button_Generate_SOA_Screen"
        Me.Button_Generate_SOA_Screen.Size = New System.Drawing.Size(239, 28)
        Me.Button_Generate_SOA_Screen.TabIndex = 110
        Me.Button_Generate_SOA_Screen.Text = "Statement of Account (to screen)"
        Me.Button_Generate_SOA_Screen.UseVisualStyleBackColor = True
        '
        'Button_Generate_Bill_Screen
        '
        Me.Button_Generate_Bill_Screen.Location = New System.Drawing.Point(4, 65)
        Me.Button_Generate_Bill_Screen.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Generate_Bill_Screen.Name = "Button_Generate_Bill_Screen"
        Me.Button_Generate_Bill_Screen.Size = New System.Drawing.Size(239, 28)
        Me.Button_Generate_Bill_Screen.TabIndex = 109
        Me.Button_Generate_Bill_Screen.Text = "Billing Statement (to screen)"
        Me.Button_Generate_Bill_Screen.UseVisualStyleBackColor = True
        '
        'TextBox_To_Notepad
        '
        Me.TextBox_To_Notepad.Location = New System.Drawing.Point(1377, 35)
        Me.TextBox_To_Notepad.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_To_Notepad.Name = "TextBox_To_Notepad"
        Me.TextBox_To_Notepad.Size = New System.Drawing.Size(29, 22)
        Me.TextBox_To_Notepad.TabIndex = 111
        Me.TextBox_To_Notepad.Visible = False
        '
        'TextBox_Total_Balance
        '
        Me.TextBox_Total_Balance.Location = New System.Drawing.Point(1377, 5)
        Me.TextBox_Total_Balance.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Total_Balance.Name = "TextBox_Total_Balance"
        Me.TextBox_Total_Balance.Size = New System.Drawing.Size(29, 22)
        Me.TextBox_Total_Balance.TabIndex = 112
        Me.TextBox_Total_Balance.Visible = False
        '
        'Button_Email_Billing
        '
        Me.Button_Email_Billing.Location = New System.Drawing.Point(4, 123)
        Me.Button_Email_Billing.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Email_Billing.Name = "Button_Email_Billing"
        Me.Button_Email_Billing.Size = New System.Drawing.Size(239, 28)
        Me.Button_Email_Billing.TabIndex = 113
        Me.Button_Email_Billing.Text = "Billing Statement (E-mail)"
        Me.Button_Email_Billing.UseVisualStyleBackColor = True
        '
        'Button_Send_BS
        '
        Me.Button_Send_BS.Location = New System.Drawing.Point(281, 773)
        Me.Button_Send_BS.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Send_BS.Name = "Button_Send_BS"
        Me.Button_Send_BS.Size = New System.Drawing.Size(203, 28)
        Me.Button_Send_BS.TabIndex = 115
        Me.Button_Send_BS.Text = "Send Billing Statement Email"
        Me.Button_Send_BS.UseVisualStyleBackColor = True
        Me.Button_Send_BS.Visible = False
        '
        'TextBox_Log_Email_BS
        '
        Me.TextBox_Log_Email_BS.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox_Log_Email_BS.Location = New System.Drawing.Point(282, 459)
        Me.TextBox_Log_Email_BS.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Log_Email_BS.Multiline = True
        Me.TextBox_Log_Email_BS.Name = "TextBox_Log_Email_BS"
        Me.TextBox_Log_Email_BS.ReadOnly = True
        Me.TextBox_Log_Email_BS.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox_Log_Email_BS.Size = New System.Drawing.Size(1124, 303)
        Me.TextBox_Log_Email_BS.TabIndex = 117
        Me.TextBox_Log_Email_BS.Visible = False
        Me.TextBox_Log_Email_BS.WordWrap = False
        '
        'Label_TSR
        '
        Me.Label_TSR.AutoSize = True
        Me.Label_TSR.Location = New System.Drawing.Point(759, 778)
        Me.Label_TSR.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_TSR.Name = "Label_TSR"
        Me.Label_TSR.Size = New System.Drawing.Size(170, 16)
        Me.Label_TSR.TabIndex = 118
        Me.Label_TSR.Text = "Total Selected Recepients:"
        Me.Label_TSR.Visible = False
        '
        'Label_SR
        '
        Me.Label_SR.AutoSize = True
        Me.Label_SR.Location = New System.Drawing.Point(940, 778)
        Me.Label_SR.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_SR.Name = "Label_SR"
        Me.Label_SR.Size = New System.Drawing.Size(0, 16)
        Me.Label_SR.TabIndex = 119
        Me.Label_SR.Visible = False
        '
        'Label_ES
        '
        Me.Label_ES.AutoSize = True
        Me.Label_ES.Location = New System.Drawing.Point(1071, 777)
        Me.Label_ES.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_ES.Name = "Label_ES"
        Me.Label_ES.Size = New System.Drawing.Size(0, 16)
        Me.Label_ES.TabIndex = 121
        Me.Label_ES.Visible = False
        '
        'Label_Sent
        '
        Me.Label_Sent.AutoSize = True
        Me.Label_Sent.Location = New System.Drawing.Point(989, 778)
        Me.Label_Sent.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Sent.Name = "Label_Sent"
        Me.Label_Sent.Size = New System.Drawing.Size(74, 16)
        Me.Label_Sent.TabIndex = 120
        Me.Label_Sent.Text = "Email Sent:"
        Me.Label_Sent.Visible = False
        '
        'Label_Sending
        '
        Me.Label_Sending.AutoSize = True
        Me.Label_Sending.Location = New System.Drawing.Point(532, 779)
        Me.Label_Sending.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Sending.Name = "Label_Sending"
        Me.Label_Sending.Size = New System.Drawing.Size(176, 16)
        Me.Label_Sending.TabIndex = 122
        Me.Label_Sending.Text = "Sending email, please wait..."
        Me.Label_Sending.Visible = False
        '
        'Button_Email_Memo
        '
        Me.Button_Email_Memo.Location = New System.Drawing.Point(4, 152)
        Me.Button_Email_Memo.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Email_Memo.Name = "Button_Email_Memo"
        Me.Button_Email_Memo.Size = New System.Drawing.Size(239, 28)
        Me.Button_Email_Memo.TabIndex = 126
        Me.Button_Email_Memo.Text = "Memorandum (E-mail)"
        Me.Button_Email_Memo.UseVisualStyleBackColor = True
        '
        'TextBox_Log_Memo
        '
        Me.TextBox_Log_Memo.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox_Log_Memo.Location = New System.Drawing.Point(282, 653)
        Me.TextBox_Log_Memo.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Log_Memo.Multiline = True
        Me.TextBox_Log_Memo.Name = "TextBox_Log_Memo"
        Me.TextBox_Log_Memo.ReadOnly = True
        Me.TextBox_Log_Memo.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox_Log_Memo.Size = New System.Drawing.Size(1124, 109)
        Me.TextBox_Log_Memo.TabIndex = 127
        Me.TextBox_Log_Memo.Visible = False
        Me.TextBox_Log_Memo.WordWrap = False
        '
        'Label_Subject
        '
        Me.Label_Subject.AutoSize = True
        Me.Label_Subject.Location = New System.Drawing.Point(432, 479)
        Me.Label_Subject.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Subject.Name = "Label_Subject"
        Me.Label_Subject.Size = New System.Drawing.Size(55, 16)
        Me.Label_Subject.TabIndex = 128
        Me.Label_Subject.Text = "Subject:"
        Me.Label_Subject.Visible = False
        '
        'TextBox_Subject
        '
        Me.TextBox_Subject.Location = New System.Drawing.Point(496, 474)
        Me.TextBox_Subject.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Subject.MaxLength = 1000
        Me.TextBox_Subject.Name = "TextBox_Subject"
        Me.TextBox_Subject.Size = New System.Drawing.Size(679, 22)
        Me.TextBox_Subject.TabIndex = 129
        Me.TextBox_Subject.Visible = False
        '
        'Label_Memo_Number
        '
        Me.Label_Memo_Number.AutoSize = True
        Me.Label_Memo_Number.Location = New System.Drawing.Point(432, 448)
        Me.Label_Memo_Number.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Memo_Number.Name = "Label_Memo_Number"
        Me.Label_Memo_Number.Size = New System.Drawing.Size(144, 16)
        Me.Label_Memo_Number.TabIndex = 130
        Me.Label_Memo_Number.Text = "Memorandum Number:"
        Me.Label_Memo_Number.Visible = False
        '
        'TextBox_Memo_Number
        '
        Me.TextBox_Memo_Number.Enabled = False
        Me.TextBox_Memo_Number.Location = New System.Drawing.Point(590, 442)
        Me.TextBox_Memo_Number.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Memo_Number.Name = "TextBox_Memo_Number"
        Me.TextBox_Memo_Number.Size = New System.Drawing.Size(145, 22)
        Me.TextBox_Memo_Number.TabIndex = 131
        Me.TextBox_Memo_Number.Visible = False
        '
        'Label_Content
        '
        Me.Label_Content.AutoSize = True
        Me.Label_Content.Location = New System.Drawing.Point(432, 511)
        Me.Label_Content.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Content.Name = "Label_Content"
        Me.Label_Content.Size = New System.Drawing.Size(48, 16)
        Me.Label_Content.TabIndex = 132
        Me.Label_Content.Text = "Memo:"
        Me.Label_Content.Visible = False
        '
        'TextBox_Content
        '
        Me.TextBox_Content.Location = New System.Drawing.Point(496, 510)
        Me.TextBox_Content.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Content.MaxLength = 5000
        Me.TextBox_Content.Multiline = True
        Me.TextBox_Content.Name = "TextBox_Content"
        Me.TextBox_Content.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Content.Size = New System.Drawing.Size(679, 135)
        Me.TextBox_Content.TabIndex = 133
        Me.TextBox_Content.Visible = False
        '
        'Label_Date
        '
        Me.Label_Date.AutoSize = True
        Me.Label_Date.Location = New System.Drawing.Point(1022, 448)
        Me.Label_Date.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Date.Name = "Label_Date"
        Me.Label_Date.Size = New System.Drawing.Size(39, 16)
        Me.Label_Date.TabIndex = 134
        Me.Label_Date.Text = "Date:"
        Me.Label_Date.Visible = False
        '
        'TextBox_Date
        '
        Me.TextBox_Date.Enabled = False
        Me.TextBox_Date.Location = New System.Drawing.Point(1069, 442)
        Me.TextBox_Date.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Date.Name = "TextBox_Date"
        Me.TextBox_Date.Size = New System.Drawing.Size(103, 22)
        Me.TextBox_Date.TabIndex = 135
        Me.TextBox_Date.Visible = False
        '
        'Button_Send_Memo
        '
        Me.Button_Send_Memo.Location = New System.Drawing.Point(299, 773)
        Me.Button_Send_Memo.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Send_Memo.Name = "Button_Send_Memo"
        Me.Button_Send_Memo.Size = New System.Drawing.Size(185, 28)
        Me.Button_Send_Memo.TabIndex = 137
        Me.Button_Send_Memo.Text = "Send Memo Email"
        Me.Button_Send_Memo.UseVisualStyleBackColor = True
        Me.Button_Send_Memo.Visible = False
        '
        'Button_Cancel
        '
        Me.Button_Cancel.Location = New System.Drawing.Point(291, 773)
        Me.Button_Cancel.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(147, 28)
        Me.Button_Cancel.TabIndex = 0
        Me.Button_Cancel.Text = "Cancel Sending"
        Me.Button_Cancel.UseVisualStyleBackColor = True
        Me.Button_Cancel.Visible = False
        '
        'Button_MRB
        '
        Me.Button_MRB.BackColor = System.Drawing.Color.Transparent
        Me.Button_MRB.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_MRB.Location = New System.Drawing.Point(4, 6)
        Me.Button_MRB.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_MRB.Name = "Button_MRB"
        Me.Button_MRB.Size = New System.Drawing.Size(239, 28)
        Me.Button_MRB.TabIndex = 139
        Me.Button_MRB.Text = "Monthly Recurring Bills, Incentive"
        Me.Button_MRB.UseVisualStyleBackColor = False
        '
        'Textbox_Transaction_Reference_Number
        '
        Me.Textbox_Transaction_Reference_Number.Enabled = False
        Me.Textbox_Transaction_Reference_Number.Location = New System.Drawing.Point(1370, 94)
        Me.Textbox_Transaction_Reference_Number.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Transaction_Reference_Number.Name = "Textbox_Transaction_Reference_Number"
        Me.Textbox_Transaction_Reference_Number.Size = New System.Drawing.Size(36, 22)
        Me.Textbox_Transaction_Reference_Number.TabIndex = 140
        Me.Textbox_Transaction_Reference_Number.Visible = False
        '
        'Button_Random
        '
        Me.Button_Random.Location = New System.Drawing.Point(1286, 65)
        Me.Button_Random.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Random.Name = "Button_Random"
        Me.Button_Random.Size = New System.Drawing.Size(83, 28)
        Me.Button_Random.TabIndex = 141
        Me.Button_Random.Text = "Button_Random"
        Me.Button_Random.UseVisualStyleBackColor = True
        Me.Button_Random.Visible = False
        '
        'TextBox1_Log
        '
        Me.TextBox1_Log.Location = New System.Drawing.Point(1133, 15)
        Me.TextBox1_Log.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox1_Log.Multiline = True
        Me.TextBox1_Log.Name = "TextBox1_Log"
        Me.TextBox1_Log.ReadOnly = True
        Me.TextBox1_Log.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1_Log.Size = New System.Drawing.Size(71, 38)
        Me.TextBox1_Log.TabIndex = 142
        Me.TextBox1_Log.Visible = False
        Me.TextBox1_Log.WordWrap = False
        '
        'Button_Payment_Summary
        '
        Me.Button_Payment_Summary.Location = New System.Drawing.Point(4, 65)
        Me.Button_Payment_Summary.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Payment_Summary.Name = "Button_Payment_Summary"
        Me.Button_Payment_Summary.Size = New System.Drawing.Size(239, 28)
        Me.Button_Payment_Summary.TabIndex = 143
        Me.Button_Payment_Summary.Text = "Collection Summary"
        Me.Button_Payment_Summary.UseVisualStyleBackColor = True
        '
        'Label_To
        '
        Me.Label_To.AutoSize = True
        Me.Label_To.Location = New System.Drawing.Point(13, 108)
        Me.Label_To.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_To.Name = "Label_To"
        Me.Label_To.Size = New System.Drawing.Size(27, 16)
        Me.Label_To.TabIndex = 148
        Me.Label_To.Text = "To:"
        '
        'Label_From
        '
        Me.Label_From.AutoSize = True
        Me.Label_From.Location = New System.Drawing.Point(14, 47)
        Me.Label_From.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_From.Name = "Label_From"
        Me.Label_From.Size = New System.Drawing.Size(41, 16)
        Me.Label_From.TabIndex = 147
        Me.Label_From.Text = "From:"
        '
        'DateTimePicker_End
        '
        Me.DateTimePicker_End.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker_End.Location = New System.Drawing.Point(13, 128)
        Me.DateTimePicker_End.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker_End.Name = "DateTimePicker_End"
        Me.DateTimePicker_End.Size = New System.Drawing.Size(121, 22)
        Me.DateTimePicker_End.TabIndex = 145
        Me.DateTimePicker_End.Value = New Date(2023, 5, 27, 0, 0, 0, 0)
        '
        'DateTimePicker_Start
        '
        Me.DateTimePicker_Start.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker_Start.Location = New System.Drawing.Point(11, 67)
        Me.DateTimePicker_Start.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker_Start.Name = "DateTimePicker_Start"
        Me.DateTimePicker_Start.Size = New System.Drawing.Size(123, 22)
        Me.DateTimePicker_Start.TabIndex = 144
        Me.DateTimePicker_Start.Value = New Date(2023, 5, 27, 0, 0, 0, 0)
        '
        'DataGridView_Generate
        '
        Me.DataGridView_Generate.AllowUserToAddRows = False
        Me.DataGridView_Generate.AllowUserToDeleteRows = False
        Me.DataGridView_Generate.AllowUserToResizeColumns = False
        Me.DataGridView_Generate.AllowUserToResizeRows = False
        Me.DataGridView_Generate.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView_Generate.BackgroundColor = System.Drawing.SystemColors.Info
        Me.DataGridView_Generate.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Generate.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Selected})
        Me.DataGridView_Generate.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DataGridView_Generate.Location = New System.Drawing.Point(2, 74)
        Me.DataGridView_Generate.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView_Generate.Name = "DataGridView_Generate"
        Me.DataGridView_Generate.RowHeadersVisible = False
        Me.DataGridView_Generate.RowHeadersWidth = 50
        Me.DataGridView_Generate.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView_Generate.Size = New System.Drawing.Size(743, 310)
        Me.DataGridView_Generate.TabIndex = 150
        '
        'Selected
        '
        Me.Selected.HeaderText = "Selected"
        Me.Selected.MinimumWidth = 6
        Me.Selected.Name = "Selected"
        Me.Selected.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Selected.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'CheckBox_Select_All
        '
        Me.CheckBox_Select_All.AutoSize = True
        Me.CheckBox_Select_All.Location = New System.Drawing.Point(0, 388)
        Me.CheckBox_Select_All.Name = "CheckBox_Select_All"
        Me.CheckBox_Select_All.Size = New System.Drawing.Size(85, 20)
        Me.CheckBox_Select_All.TabIndex = 152
        Me.CheckBox_Select_All.Text = "Select All"
        Me.CheckBox_Select_All.UseVisualStyleBackColor = True
        '
        'TextBox_Search_All
        '
        Me.TextBox_Search_All.Location = New System.Drawing.Point(2, 2)
        Me.TextBox_Search_All.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Search_All.MaxLength = 1000
        Me.TextBox_Search_All.Name = "TextBox_Search_All"
        Me.TextBox_Search_All.Size = New System.Drawing.Size(347, 22)
        Me.TextBox_Search_All.TabIndex = 153
        '
        'CheckBox_Search_All_byLastName
        '
        Me.CheckBox_Search_All_byLastName.AutoSize = True
        Me.CheckBox_Search_All_byLastName.Checked = True
        Me.CheckBox_Search_All_byLastName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Search_All_byLastName.Location = New System.Drawing.Point(3, 29)
        Me.CheckBox_Search_All_byLastName.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox_Search_All_byLastName.Name = "CheckBox_Search_All_byLastName"
        Me.CheckBox_Search_All_byLastName.Size = New System.Drawing.Size(166, 20)
        Me.CheckBox_Search_All_byLastName.TabIndex = 154
        Me.CheckBox_Search_All_byLastName.Text = "Search by LASTNAME"
        Me.CheckBox_Search_All_byLastName.UseVisualStyleBackColor = True
        '
        'CheckBox_Search_All_byAccountNumber
        '
        Me.CheckBox_Search_All_byAccountNumber.AutoSize = True
        Me.CheckBox_Search_All_byAccountNumber.Location = New System.Drawing.Point(3, 50)
        Me.CheckBox_Search_All_byAccountNumber.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox_Search_All_byAccountNumber.Name = "CheckBox_Search_All_byAccountNumber"
        Me.CheckBox_Search_All_byAccountNumber.Size = New System.Drawing.Size(221, 20)
        Me.CheckBox_Search_All_byAccountNumber.TabIndex = 155
        Me.CheckBox_Search_All_byAccountNumber.Text = "Search by ACCOUNT NUMBER"
        Me.CheckBox_Search_All_byAccountNumber.UseVisualStyleBackColor = True
        '
        'GroupBox_Date_Range_Filter
        '
        Me.GroupBox_Date_Range_Filter.BackColor = System.Drawing.SystemColors.Info
        Me.GroupBox_Date_Range_Filter.Controls.Add(Me.RadioButton_Manual)
        Me.GroupBox_Date_Range_Filter.Controls.Add(Me.RadioButton_FTVB)
        Me.GroupBox_Date_Range_Filter.Controls.Add(Me.RadioButton_Last_Year)
        Me.GroupBox_Date_Range_Filter.Controls.Add(Me.RadioButton_Yesterday)
        Me.GroupBox_Date_Range_Filter.Controls.Add(Me.RadioButton_Last_Week)
        Me.GroupBox_Date_Range_Filter.Controls.Add(Me.RadioButton_This_Week)
        Me.GroupBox_Date_Range_Filter.Controls.Add(Me.RadioButton_This_Year)
        Me.GroupBox_Date_Range_Filter.Controls.Add(Me.RadioButton_Last_Month)
        Me.GroupBox_Date_Range_Filter.Controls.Add(Me.RadioButton_This_Month)
        Me.GroupBox_Date_Range_Filter.Controls.Add(Me.RadioButton_Today)
        Me.GroupBox_Date_Range_Filter.ForeColor = System.Drawing.Color.DarkBlue
        Me.GroupBox_Date_Range_Filter.Location = New System.Drawing.Point(1038, 78)
        Me.GroupBox_Date_Range_Filter.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Date_Range_Filter.Name = "GroupBox_Date_Range_Filter"
        Me.GroupBox_Date_Range_Filter.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Date_Range_Filter.Size = New System.Drawing.Size(212, 301)
        Me.GroupBox_Date_Range_Filter.TabIndex = 156
        Me.GroupBox_Date_Range_Filter.TabStop = False
        Me.GroupBox_Date_Range_Filter.Text = "Select Date Range Filter :"
        '
        'RadioButton_Manual
        '
        Me.RadioButton_Manual.AutoSize = True
        Me.RadioButton_Manual.Location = New System.Drawing.Point(7, 278)
        Me.RadioButton_Manual.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Manual.Name = "RadioButton_Manual"
        Me.RadioButton_Manual.Size = New System.Drawing.Size(123, 20)
        Me.RadioButton_Manual.TabIndex = 41
        Me.RadioButton_Manual.Text = "Select Manually"
        Me.RadioButton_Manual.UseVisualStyleBackColor = True
        '
        'RadioButton_FTVB
        '
        Me.RadioButton_FTVB.AutoSize = True
        Me.RadioButton_FTVB.Location = New System.Drawing.Point(7, 250)
        Me.RadioButton_FTVB.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_FTVB.Name = "RadioButton_FTVB"
        Me.RadioButton_FTVB.Size = New System.Drawing.Size(171, 20)
        Me.RadioButton_FTVB.TabIndex = 40
        Me.RadioButton_FTVB.Text = "From the very beginning"
        Me.RadioButton_FTVB.UseVisualStyleBackColor = True
        '
        'RadioButton_Last_Year
        '
        Me.RadioButton_Last_Year.AutoSize = True
        Me.RadioButton_Last_Year.Location = New System.Drawing.Point(7, 221)
        Me.RadioButton_Last_Year.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Last_Year.Name = "RadioButton_Last_Year"
        Me.RadioButton_Last_Year.Size = New System.Drawing.Size(83, 20)
        Me.RadioButton_Last_Year.TabIndex = 39
        Me.RadioButton_Last_Year.Text = "Last year"
        Me.RadioButton_Last_Year.UseVisualStyleBackColor = True
        '
        'RadioButton_Yesterday
        '
        Me.RadioButton_Yesterday.AutoSize = True
        Me.RadioButton_Yesterday.Location = New System.Drawing.Point(7, 53)
        Me.RadioButton_Yesterday.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Yesterday.Name = "RadioButton_Yesterday"
        Me.RadioButton_Yesterday.Size = New System.Drawing.Size(90, 20)
        Me.RadioButton_Yesterday.TabIndex = 38
        Me.RadioButton_Yesterday.Text = "Yesterday"
        Me.RadioButton_Yesterday.UseVisualStyleBackColor = True
        '
        'RadioButton_Last_Week
        '
        Me.RadioButton_Last_Week.AutoSize = True
        Me.RadioButton_Last_Week.Location = New System.Drawing.Point(7, 109)
        Me.RadioButton_Last_Week.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Last_Week.Name = "RadioButton_Last_Week"
        Me.RadioButton_Last_Week.Size = New System.Drawing.Size(88, 20)
        Me.RadioButton_Last_Week.TabIndex = 6
        Me.RadioButton_Last_Week.Text = "Last week"
        Me.RadioButton_Last_Week.UseVisualStyleBackColor = True
        '
        'RadioButton_This_Week
        '
        Me.RadioButton_This_Week.AutoSize = True
        Me.RadioButton_This_Week.Location = New System.Drawing.Point(7, 81)
        Me.RadioButton_This_Week.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_This_Week.Name = "RadioButton_This_Week"
        Me.RadioButton_This_Week.Size = New System.Drawing.Size(89, 20)
        Me.RadioButton_This_Week.TabIndex = 5
        Me.RadioButton_This_Week.Text = "This week"
        Me.RadioButton_This_Week.UseVisualStyleBackColor = True
        '
        'RadioButton_This_Year
        '
        Me.RadioButton_This_Year.AutoSize = True
        Me.RadioButton_This_Year.Location = New System.Drawing.Point(7, 192)
        Me.RadioButton_This_Year.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_This_Year.Name = "RadioButton_This_Year"
        Me.RadioButton_This_Year.Size = New System.Drawing.Size(84, 20)
        Me.RadioButton_This_Year.TabIndex = 3
        Me.RadioButton_This_Year.Text = "This year"
        Me.RadioButton_This_Year.UseVisualStyleBackColor = True
        '
        'RadioButton_Last_Month
        '
        Me.RadioButton_Last_Month.AutoSize = True
        Me.RadioButton_Last_Month.Location = New System.Drawing.Point(7, 164)
        Me.RadioButton_Last_Month.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Last_Month.Name = "RadioButton_Last_Month"
        Me.RadioButton_Last_Month.Size = New System.Drawing.Size(92, 20)
        Me.RadioButton_Last_Month.TabIndex = 2
        Me.RadioButton_Last_Month.Text = "Last month"
        Me.RadioButton_Last_Month.UseVisualStyleBackColor = True
        '
        'RadioButton_This_Month
        '
        Me.RadioButton_This_Month.AutoSize = True
        Me.RadioButton_This_Month.Location = New System.Drawing.Point(7, 136)
        Me.RadioButton_This_Month.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_This_Month.Name = "RadioButton_This_Month"
        Me.RadioButton_This_Month.Size = New System.Drawing.Size(93, 20)
        Me.RadioButton_This_Month.TabIndex = 1
        Me.RadioButton_This_Month.Text = "This month"
        Me.RadioButton_This_Month.UseVisualStyleBackColor = True
        '
        'RadioButton_Today
        '
        Me.RadioButton_Today.AutoSize = True
        Me.RadioButton_Today.Location = New System.Drawing.Point(7, 24)
        Me.RadioButton_Today.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Today.Name = "RadioButton_Today"
        Me.RadioButton_Today.Size = New System.Drawing.Size(68, 20)
        Me.RadioButton_Today.TabIndex = 0
        Me.RadioButton_Today.Text = "Today"
        Me.RadioButton_Today.UseVisualStyleBackColor = True
        '
        'GroupBox_Select_Manually
        '
        Me.GroupBox_Select_Manually.BackColor = System.Drawing.SystemColors.Info
        Me.GroupBox_Select_Manually.Controls.Add(Me.Label_From)
        Me.GroupBox_Select_Manually.Controls.Add(Me.Label_To)
        Me.GroupBox_Select_Manually.Controls.Add(Me.DateTimePicker_End)
        Me.GroupBox_Select_Manually.Controls.Add(Me.DateTimePicker_Start)
        Me.GroupBox_Select_Manually.ForeColor = System.Drawing.Color.DarkBlue
        Me.GroupBox_Select_Manually.Location = New System.Drawing.Point(1257, 222)
        Me.GroupBox_Select_Manually.Name = "GroupBox_Select_Manually"
        Me.GroupBox_Select_Manually.Size = New System.Drawing.Size(152, 157)
        Me.GroupBox_Select_Manually.TabIndex = 157
        Me.GroupBox_Select_Manually.TabStop = False
        Me.GroupBox_Select_Manually.Text = "Select Date Range Manually:"
        Me.GroupBox_Select_Manually.Visible = False
        '
        'Button_OT_History
        '
        Me.Button_OT_History.Location = New System.Drawing.Point(4, 239)
        Me.Button_OT_History.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_OT_History.Name = "Button_OT_History"
        Me.Button_OT_History.Size = New System.Drawing.Size(239, 28)
        Me.Button_OT_History.TabIndex = 158
        Me.Button_OT_History.Text = "Unit Owner-Tenant History"
        Me.Button_OT_History.UseVisualStyleBackColor = True
        '
        'CheckBox_Include_Past_Owner
        '
        Me.CheckBox_Include_Past_Owner.AutoSize = True
        Me.CheckBox_Include_Past_Owner.Location = New System.Drawing.Point(524, 388)
        Me.CheckBox_Include_Past_Owner.Name = "CheckBox_Include_Past_Owner"
        Me.CheckBox_Include_Past_Owner.Size = New System.Drawing.Size(201, 20)
        Me.CheckBox_Include_Past_Owner.TabIndex = 160
        Me.CheckBox_Include_Past_Owner.Text = "Include Past Owner Accounts"
        Me.CheckBox_Include_Past_Owner.UseVisualStyleBackColor = True
        '
        'Button_Payment_History
        '
        Me.Button_Payment_History.Location = New System.Drawing.Point(4, 36)
        Me.Button_Payment_History.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Payment_History.Name = "Button_Payment_History"
        Me.Button_Payment_History.Size = New System.Drawing.Size(239, 28)
        Me.Button_Payment_History.TabIndex = 161
        Me.Button_Payment_History.Text = "Total Cash Received"
        Me.Button_Payment_History.UseVisualStyleBackColor = True
        '
        'Button_OMI_History
        '
        Me.Button_OMI_History.Location = New System.Drawing.Point(4, 7)
        Me.Button_OMI_History.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_OMI_History.Name = "Button_OMI_History"
        Me.Button_OMI_History.Size = New System.Drawing.Size(239, 28)
        Me.Button_OMI_History.TabIndex = 162
        Me.Button_OMI_History.Text = "Officer Incentive History"
        Me.Button_OMI_History.UseVisualStyleBackColor = True
        '
        'TextBox_Unit_Number_Temp
        '
        Me.TextBox_Unit_Number_Temp.Location = New System.Drawing.Point(1377, 63)
        Me.TextBox_Unit_Number_Temp.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Unit_Number_Temp.Name = "TextBox_Unit_Number_Temp"
        Me.TextBox_Unit_Number_Temp.Size = New System.Drawing.Size(29, 22)
        Me.TextBox_Unit_Number_Temp.TabIndex = 164
        Me.TextBox_Unit_Number_Temp.Visible = False
        '
        'Button_MFB
        '
        Me.Button_MFB.BackColor = System.Drawing.Color.Transparent
        Me.Button_MFB.Location = New System.Drawing.Point(4, 35)
        Me.Button_MFB.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_MFB.Name = "Button_MFB"
        Me.Button_MFB.Size = New System.Drawing.Size(239, 28)
        Me.Button_MFB.TabIndex = 165
        Me.Button_MFB.Text = "Membership Fee Bill"
        Me.Button_MFB.UseVisualStyleBackColor = False
        '
        'Button_NTF
        '
        Me.Button_NTF.BackColor = System.Drawing.Color.Transparent
        Me.Button_NTF.Location = New System.Drawing.Point(4, 64)
        Me.Button_NTF.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_NTF.Name = "Button_NTF"
        Me.Button_NTF.Size = New System.Drawing.Size(239, 28)
        Me.Button_NTF.TabIndex = 166
        Me.Button_NTF.Text = "New Tenant Fee Bill"
        Me.Button_NTF.UseVisualStyleBackColor = False
        '
        'Button_Generate_Other_Income
        '
        Me.Button_Generate_Other_Income.Location = New System.Drawing.Point(4, 37)
        Me.Button_Generate_Other_Income.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Generate_Other_Income.Name = "Button_Generate_Other_Income"
        Me.Button_Generate_Other_Income.Size = New System.Drawing.Size(239, 28)
        Me.Button_Generate_Other_Income.TabIndex = 167
        Me.Button_Generate_Other_Income.Text = "Gross Income Summary"
        Me.Button_Generate_Other_Income.UseVisualStyleBackColor = True
        '
        'Button_Subsc_Hist
        '
        Me.Button_Subsc_Hist.Location = New System.Drawing.Point(4, 67)
        Me.Button_Subsc_Hist.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Subsc_Hist.Name = "Button_Subsc_Hist"
        Me.Button_Subsc_Hist.Size = New System.Drawing.Size(239, 28)
        Me.Button_Subsc_Hist.TabIndex = 168
        Me.Button_Subsc_Hist.Text = "AlbeLia® Subscription History"
        Me.Button_Subsc_Hist.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Magenta
        Me.GroupBox1.Controls.Add(Me.Button_Generate_Previous_Water_Meter_Reading)
        Me.GroupBox1.Controls.Add(Me.Button_Generate_Previous_Electricity_Meter_Reading)
        Me.GroupBox1.Controls.Add(Me.Button_MRB)
        Me.GroupBox1.Controls.Add(Me.Button_NTF)
        Me.GroupBox1.Controls.Add(Me.Button_MFB)
        Me.GroupBox1.Controls.Add(Me.Button_Generate_Vehicles)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 54)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(247, 186)
        Me.GroupBox1.TabIndex = 169
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Blue
        Me.GroupBox2.Controls.Add(Me.Button_Email_Billing)
        Me.GroupBox2.Controls.Add(Me.Button_Generate_Bill)
        Me.GroupBox2.Controls.Add(Me.Button_Generate_SOA)
        Me.GroupBox2.Controls.Add(Me.Button_Generate_Owner)
        Me.GroupBox2.Controls.Add(Me.Button_Generate_Tenant)
        Me.GroupBox2.Controls.Add(Me.Button_Generate_Bill_Screen)
        Me.GroupBox2.Controls.Add(Me.Button_OT_History)
        Me.GroupBox2.Controls.Add(Me.Button_Generate_SOA_Screen)
        Me.GroupBox2.Controls.Add(Me.Button_Email_Memo)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 261)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(247, 273)
        Me.GroupBox2.TabIndex = 170
        Me.GroupBox2.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Green
        Me.GroupBox3.Controls.Add(Me.Button_Generate_Other_Income)
        Me.GroupBox3.Controls.Add(Me.Button_Subsc_Hist)
        Me.GroupBox3.Controls.Add(Me.Button_Generate_Expenses)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 557)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(247, 101)
        Me.GroupBox3.TabIndex = 171
        Me.GroupBox3.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Orange
        Me.GroupBox4.Controls.Add(Me.Button_Payment_History)
        Me.GroupBox4.Controls.Add(Me.Button_Generate_Collectibles)
        Me.GroupBox4.Controls.Add(Me.Button_OMI_History)
        Me.GroupBox4.Controls.Add(Me.Button_Payment_Summary)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 682)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(247, 126)
        Me.GroupBox4.TabIndex = 172
        Me.GroupBox4.TabStop = False
        '
        'GroupBox_DVG_Generate
        '
        Me.GroupBox_DVG_Generate.Controls.Add(Me.Button_Clear_Search_All)
        Me.GroupBox_DVG_Generate.Controls.Add(Me.Button_Search_All)
        Me.GroupBox_DVG_Generate.Controls.Add(Me.DataGridView_Generate)
        Me.GroupBox_DVG_Generate.Controls.Add(Me.CheckBox_Include_Past_Owner)
        Me.GroupBox_DVG_Generate.Controls.Add(Me.CheckBox_Search_All_byAccountNumber)
        Me.GroupBox_DVG_Generate.Controls.Add(Me.CheckBox_Search_All_byLastName)
        Me.GroupBox_DVG_Generate.Controls.Add(Me.TextBox_Search_All)
        Me.GroupBox_DVG_Generate.Controls.Add(Me.CheckBox_Select_All)
        Me.GroupBox_DVG_Generate.Location = New System.Drawing.Point(283, 4)
        Me.GroupBox_DVG_Generate.Name = "GroupBox_DVG_Generate"
        Me.GroupBox_DVG_Generate.Size = New System.Drawing.Size(746, 411)
        Me.GroupBox_DVG_Generate.TabIndex = 173
        Me.GroupBox_DVG_Generate.TabStop = False
        '
        'Button_Clear_Search_All
        '
        Me.Button_Clear_Search_All.Location = New System.Drawing.Point(437, 2)
        Me.Button_Clear_Search_All.Name = "Button_Clear_Search_All"
        Me.Button_Clear_Search_All.Size = New System.Drawing.Size(75, 26)
        Me.Button_Clear_Search_All.TabIndex = 172
        Me.Button_Clear_Search_All.Text = "Clear"
        Me.Button_Clear_Search_All.UseVisualStyleBackColor = True
        '
        'Button_Search_All
        '
        Me.Button_Search_All.Location = New System.Drawing.Point(356, 2)
        Me.Button_Search_All.Name = "Button_Search_All"
        Me.Button_Search_All.Size = New System.Drawing.Size(75, 26)
        Me.Button_Search_All.TabIndex = 171
        Me.Button_Search_All.Text = "Search"
        Me.Button_Search_All.UseVisualStyleBackColor = True
        '
        'Generate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1419, 814)
        Me.Controls.Add(Me.GroupBox_DVG_Generate)
        Me.Controls.Add(Me.TextBox_Unit_Number_Temp)
        Me.Controls.Add(Me.GroupBox_Select_Manually)
        Me.Controls.Add(Me.GroupBox_Date_Range_Filter)
        Me.Controls.Add(Me.Button_Random)
        Me.Controls.Add(Me.Textbox_Transaction_Reference_Number)
        Me.Controls.Add(Me.TextBox1_Log)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_Send_Memo)
        Me.Controls.Add(Me.TextBox_Date)
        Me.Controls.Add(Me.Label_Date)
        Me.Controls.Add(Me.TextBox_Content)
        Me.Controls.Add(Me.Label_Content)
        Me.Controls.Add(Me.TextBox_Memo_Number)
        Me.Controls.Add(Me.Label_Memo_Number)
        Me.Controls.Add(Me.TextBox_Subject)
        Me.Controls.Add(Me.Label_Subject)
        Me.Controls.Add(Me.TextBox_Log_Memo)
        Me.Controls.Add(Me.Label_Sending)
        Me.Controls.Add(Me.Label_ES)
        Me.Controls.Add(Me.Label_Sent)
        Me.Controls.Add(Me.Label_SR)
        Me.Controls.Add(Me.Label_TSR)
        Me.Controls.Add(Me.TextBox_Log_Email_BS)
        Me.Controls.Add(Me.Button_Send_BS)
        Me.Controls.Add(Me.TextBox_Total_Balance)
        Me.Controls.Add(Me.TextBox_To_Notepad)
        Me.Controls.Add(Me.Label_Generate)
        Me.Controls.Add(Me.TextBox_Balance)
        Me.Controls.Add(Me.TextBox_Advance_Payment)
        Me.Controls.Add(Me.Button_Export_To_Notepad)
        Me.Controls.Add(Me.TextBox_Total_Unpaid)
        Me.Controls.Add(Me.TextBox_Account_Number)
        Me.Controls.Add(Me.DateTimePickerFMY)
        Me.Controls.Add(Me.DateTimePickerTD)
        Me.Controls.Add(Me.TextBox_Log)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "Generate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AlbeLia® - Generate"
        CType(Me.DataGridView_Generate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_Date_Range_Filter.ResumeLayout(False)
        Me.GroupBox_Date_Range_Filter.PerformLayout()
        Me.GroupBox_Select_Manually.ResumeLayout(False)
        Me.GroupBox_Select_Manually.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox_DVG_Generate.ResumeLayout(False)
        Me.GroupBox_DVG_Generate.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
