Partial Class Billing
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Billing))
        Me.ContextMenuStripEditor = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Menu_Strip_Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label_Amount = New System.Windows.Forms.Label()
        Me.Textbox_Amount = New System.Windows.Forms.TextBox()
        Me.Textbox_Remarks = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Button_Delete = New System.Windows.Forms.Button()
        Me.GroupBox_Bill_Type = New System.Windows.Forms.GroupBox()
        Me.RadioButton_Electricity_Connection_Fee = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Electricity = New System.Windows.Forms.RadioButton()
        Me.TextBox_Particulars = New System.Windows.Forms.TextBox()
        Me.RadioButton_Parking_Fee = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Monthly_Dues = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Others = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Water_Connection_Fee = New System.Windows.Forms.RadioButton()
        Me.RadioButton_New_Tenant_Fee = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Membership_Fee = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Water = New System.Windows.Forms.RadioButton()
        Me.GroupBox_Water_Bill = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Edit_BM_Water = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Edit_Prev_Water = New System.Windows.Forms.CheckBox()
        Me.DateTimePicker_Manual_Water = New System.Windows.Forms.DateTimePicker()
        Me.TextBox_Billing_Previous_Water = New System.Windows.Forms.TextBox()
        Me.Label_Previous_Billing_Month = New System.Windows.Forms.Label()
        Me.Label_Previous_Billing_Water = New System.Windows.Forms.Label()
        Me.Button_Compute_Water = New System.Windows.Forms.Button()
        Me.TextBox_Rate_Water = New System.Windows.Forms.TextBox()
        Me.TextBox_Consumption_Water = New System.Windows.Forms.TextBox()
        Me.TextBox_Present_Water_Reading = New System.Windows.Forms.TextBox()
        Me.TextBox_Previous_Water_Reading = New System.Windows.Forms.TextBox()
        Me.Label_Bill_Month_Water = New System.Windows.Forms.Label()
        Me.Label_Rate_Water = New System.Windows.Forms.Label()
        Me.Label_Consumption_Water = New System.Windows.Forms.Label()
        Me.Label_Present_Water = New System.Windows.Forms.Label()
        Me.Label_Previous_Water = New System.Windows.Forms.Label()
        Me.GroupBox_MD = New System.Windows.Forms.GroupBox()
        Me.DateTimePicker_Manual_Monthly_Dues = New System.Windows.Forms.DateTimePicker()
        Me.Label_Select_MD = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox_PF = New System.Windows.Forms.GroupBox()
        Me.DateTimePicker_Manual_Parking_Fee = New System.Windows.Forms.DateTimePicker()
        Me.Label_Select_PF = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label_Remarks = New System.Windows.Forms.Label()
        Me.GroupBox_Electricity_Bill = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Edit_BM_Electricity = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Edit_Prev_Electricity = New System.Windows.Forms.CheckBox()
        Me.DateTimePicker_Manual_Electricity = New System.Windows.Forms.DateTimePicker()
        Me.TextBox_Billing_Previous_Electricity = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label_Previous_Billing_Electricity = New System.Windows.Forms.Label()
        Me.Button_Compute_Electricity = New System.Windows.Forms.Button()
        Me.TextBox_Rate_Electricity = New System.Windows.Forms.TextBox()
        Me.TextBox_Consumption_Electricity = New System.Windows.Forms.TextBox()
        Me.TextBox_Present_Electricity_Reading = New System.Windows.Forms.TextBox()
        Me.TextBox_Previous_Electricity_Reading = New System.Windows.Forms.TextBox()
        Me.Label_Bill_Month_Electricity = New System.Windows.Forms.Label()
        Me.Label_Rate_Electricity = New System.Windows.Forms.Label()
        Me.Label_Consumption_Electricity = New System.Windows.Forms.Label()
        Me.Label_Present_Electricity = New System.Windows.Forms.Label()
        Me.Label_Previous_Electricity = New System.Windows.Forms.Label()
        Me.Button_Bill_Manual = New System.Windows.Forms.Button()
        Me.Button_Cancel = New System.Windows.Forms.Button()
        Me.Label_help = New System.Windows.Forms.Label()
        Me.Label_Minimum = New System.Windows.Forms.Label()
        Me.GroupBox_Amount = New System.Windows.Forms.GroupBox()
        Me.Button_Cancel_Delete = New System.Windows.Forms.Button()
        Me.DataGridView_Billing = New System.Windows.Forms.DataGridView()
        Me.TextBoxSearch = New System.Windows.Forms.TextBox()
        Me.Button_Random = New System.Windows.Forms.Button()
        Me.TextBox_Log = New System.Windows.Forms.TextBox()
        Me.Label_Officer = New System.Windows.Forms.Label()
        Me.RadioButton_Officer_Yes = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Officer_No = New System.Windows.Forms.RadioButton()
        Me.Label_To_Be_Deleted = New System.Windows.Forms.Label()
        Me.Label_Unit_Number = New System.Windows.Forms.Label()
        Me.Textbox_Transaction_Reference_Number = New System.Windows.Forms.TextBox()
        Me.Textbox_Transaction_Date = New System.Windows.Forms.TextBox()
        Me.Textbox_First_Name = New System.Windows.Forms.TextBox()
        Me.Textbox_Last_Name = New System.Windows.Forms.TextBox()
        Me.Textbox_Account_Number = New System.Windows.Forms.TextBox()
        Me.Label_Transaction_Reference_Number = New System.Windows.Forms.Label()
        Me.Label_Date_Time = New System.Windows.Forms.Label()
        Me.Label_First_Name = New System.Windows.Forms.Label()
        Me.Label_Last_Name = New System.Windows.Forms.Label()
        Me.Label_Account_Number = New System.Windows.Forms.Label()
        Me.Label_Unit = New System.Windows.Forms.Label()
        Me.GroupBox_Unit = New System.Windows.Forms.GroupBox()
        Me.GroupBox_Delete_Billing = New System.Windows.Forms.GroupBox()
        Me.Label_TRN_To_Be_Deleted = New System.Windows.Forms.Label()
        Me.Label_Delete_Bill = New System.Windows.Forms.Label()
        Me.Label_Delete_Billing = New System.Windows.Forms.Label()
        Me.Button_Clear = New System.Windows.Forms.Button()
        Me.Button_Search = New System.Windows.Forms.Button()
        Me.Label_Search = New System.Windows.Forms.Label()
        Me.ContextMenuStripEditor.SuspendLayout()
        Me.GroupBox_Bill_Type.SuspendLayout()
        Me.GroupBox_Water_Bill.SuspendLayout()
        Me.GroupBox_MD.SuspendLayout()
        Me.GroupBox_PF.SuspendLayout()
        Me.GroupBox_Electricity_Bill.SuspendLayout()
        Me.GroupBox_Amount.SuspendLayout()
        CType(Me.DataGridView_Billing, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_Unit.SuspendLayout()
        Me.GroupBox_Delete_Billing.SuspendLayout()
        Me.SuspendLayout
        '
        'ContextMenuStripEditor
        '
        Me.ContextMenuStripEditor.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStripEditor.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Strip_Delete})
        Me.ContextMenuStripEditor.Name = "ContextMenuStripEditor"
        Me.ContextMenuStripEditor.Size = New System.Drawing.Size(232, 28)
        '
        'Menu_Strip_Delete
        '
        Me.Menu_Strip_Delete.Name = "Menu_Strip_Delete"
        Me.Menu_Strip_Delete.Size = New System.Drawing.Size(231, 24)
        Me.Menu_Strip_Delete.Text = "Delete This Transaction"
        '
        'Label_Amount
        '
        Me.Label_Amount.AutoSize = true
        Me.Label_Amount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label_Amount.ForeColor = System.Drawing.Color.White
        Me.Label_Amount.Location = New System.Drawing.Point(10, 37)
        Me.Label_Amount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Amount.Name = "Label_Amount"
        Me.Label_Amount.Size = New System.Drawing.Size(93, 25)
        Me.Label_Amount.TabIndex = 8
        Me.Label_Amount.Text = "Amount:"
        '
        'Textbox_Amount
        '
        Me.Textbox_Amount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Textbox_Amount.Location = New System.Drawing.Point(114, 31)
        Me.Textbox_Amount.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Amount.MaxLength = 9
        Me.Textbox_Amount.Name = "Textbox_Amount"
        Me.Textbox_Amount.Size = New System.Drawing.Size(137, 30)
        Me.Textbox_Amount.TabIndex = 14
        '
        'Textbox_Remarks
        '
        Me.Textbox_Remarks.BackColor = System.Drawing.SystemColors.Info
        Me.Textbox_Remarks.Location = New System.Drawing.Point(25, 115)
        Me.Textbox_Remarks.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Remarks.Name = "Textbox_Remarks"
        Me.Textbox_Remarks.Size = New System.Drawing.Size(455, 22)
        Me.Textbox_Remarks.TabIndex = 15
        '
        'Button_Delete
        '
        Me.Button_Delete.Location = New System.Drawing.Point(14, 197)
        Me.Button_Delete.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.Size = New System.Drawing.Size(76, 28)
        Me.Button_Delete.TabIndex = 24
        Me.Button_Delete.Text = "Delete"
        Me.Button_Delete.UseVisualStyleBackColor = true
        '
        'GroupBox_Bill_Type
        '
        Me.GroupBox_Bill_Type.BackColor = System.Drawing.SystemColors.Info
        Me.GroupBox_Bill_Type.Controls.Add(Me.RadioButton_Electricity_Connection_Fee)
        Me.GroupBox_Bill_Type.Controls.Add(Me.RadioButton_Electricity)
        Me.GroupBox_Bill_Type.Controls.Add(Me.TextBox_Particulars)
        Me.GroupBox_Bill_Type.Controls.Add(Me.RadioButton_Parking_Fee)
        Me.GroupBox_Bill_Type.Controls.Add(Me.RadioButton_Monthly_Dues)
        Me.GroupBox_Bill_Type.Controls.Add(Me.RadioButton_Others)
        Me.GroupBox_Bill_Type.Controls.Add(Me.RadioButton_Water_Connection_Fee)
        Me.GroupBox_Bill_Type.Controls.Add(Me.RadioButton_New_Tenant_Fee)
        Me.GroupBox_Bill_Type.Controls.Add(Me.RadioButton_Membership_Fee)
        Me.GroupBox_Bill_Type.Controls.Add(Me.RadioButton_Water)
        Me.GroupBox_Bill_Type.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox_Bill_Type.Location = New System.Drawing.Point(23, 211)
        Me.GroupBox_Bill_Type.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Bill_Type.Name = "GroupBox_Bill_Type"
        Me.GroupBox_Bill_Type.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Bill_Type.Size = New System.Drawing.Size(351, 284)
        Me.GroupBox_Bill_Type.TabIndex = 27
        Me.GroupBox_Bill_Type.TabStop = false
        Me.GroupBox_Bill_Type.Text = "Select Bill Type Below:"
        '
        'RadioButton_Electricity_Connection_Fee
        '
        Me.RadioButton_Electricity_Connection_Fee.AutoSize = true
        Me.RadioButton_Electricity_Connection_Fee.Location = New System.Drawing.Point(13, 221)
        Me.RadioButton_Electricity_Connection_Fee.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Electricity_Connection_Fee.Name = "RadioButton_Electricity_Connection_Fee"
        Me.RadioButton_Electricity_Connection_Fee.Size = New System.Drawing.Size(182, 20)
        Me.RadioButton_Electricity_Connection_Fee.TabIndex = 39
        Me.RadioButton_Electricity_Connection_Fee.TabStop = true
        Me.RadioButton_Electricity_Connection_Fee.Text = "Electricity Connection Fee"
        Me.RadioButton_Electricity_Connection_Fee.UseVisualStyleBackColor = true
        '
        'RadioButton_Electricity
        '
        Me.RadioButton_Electricity.AutoSize = true
        Me.RadioButton_Electricity.Location = New System.Drawing.Point(15, 55)
        Me.RadioButton_Electricity.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Electricity.Name = "RadioButton_Electricity"
        Me.RadioButton_Electricity.Size = New System.Drawing.Size(85, 20)
        Me.RadioButton_Electricity.TabIndex = 38
        Me.RadioButton_Electricity.TabStop = true
        Me.RadioButton_Electricity.Text = "Electricity"
        Me.RadioButton_Electricity.UseVisualStyleBackColor = true
        '
        'TextBox_Particulars
        '
        Me.TextBox_Particulars.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TextBox_Particulars.Location = New System.Drawing.Point(81, 249)
        Me.TextBox_Particulars.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Particulars.Name = "TextBox_Particulars"
        Me.TextBox_Particulars.Size = New System.Drawing.Size(249, 22)
        Me.TextBox_Particulars.TabIndex = 37
        '
        'RadioButton_Parking_Fee
        '
        Me.RadioButton_Parking_Fee.AutoSize = true
        Me.RadioButton_Parking_Fee.Location = New System.Drawing.Point(13, 109)
        Me.RadioButton_Parking_Fee.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Parking_Fee.Name = "RadioButton_Parking_Fee"
        Me.RadioButton_Parking_Fee.Size = New System.Drawing.Size(101, 20)
        Me.RadioButton_Parking_Fee.TabIndex = 6
        Me.RadioButton_Parking_Fee.TabStop = true
        Me.RadioButton_Parking_Fee.Text = "Parking Fee"
        Me.RadioButton_Parking_Fee.UseVisualStyleBackColor = true
        '
        'RadioButton_Monthly_Dues
        '
        Me.RadioButton_Monthly_Dues.AutoSize = true
        Me.RadioButton_Monthly_Dues.Location = New System.Drawing.Point(13, 83)
        Me.RadioButton_Monthly_Dues.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Monthly_Dues.Name = "RadioButton_Monthly_Dues"
        Me.RadioButton_Monthly_Dues.Size = New System.Drawing.Size(109, 20)
        Me.RadioButton_Monthly_Dues.TabIndex = 5
        Me.RadioButton_Monthly_Dues.TabStop = true
        Me.RadioButton_Monthly_Dues.Text = "Monthly Dues"
        Me.RadioButton_Monthly_Dues.UseVisualStyleBackColor = true
        '
        'RadioButton_Others
        '
        Me.RadioButton_Others.AutoSize = true
        Me.RadioButton_Others.Location = New System.Drawing.Point(13, 254)
        Me.RadioButton_Others.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Others.Name = "RadioButton_Others"
        Me.RadioButton_Others.Size = New System.Drawing.Size(60, 20)
        Me.RadioButton_Others.TabIndex = 4
        Me.RadioButton_Others.TabStop = true
        Me.RadioButton_Others.Text = "Other"
        Me.RadioButton_Others.UseVisualStyleBackColor = true
        '
        'RadioButton_Water_Connection_Fee
        '
        Me.RadioButton_Water_Connection_Fee.AutoSize = true
        Me.RadioButton_Water_Connection_Fee.Location = New System.Drawing.Point(13, 192)
        Me.RadioButton_Water_Connection_Fee.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Water_Connection_Fee.Name = "RadioButton_Water_Connection_Fee"
        Me.RadioButton_Water_Connection_Fee.Size = New System.Drawing.Size(161, 20)
        Me.RadioButton_Water_Connection_Fee.TabIndex = 3
        Me.RadioButton_Water_Connection_Fee.TabStop = true
        Me.RadioButton_Water_Connection_Fee.Text = "Water Connection Fee"
        Me.RadioButton_Water_Connection_Fee.UseVisualStyleBackColor = true
        '
        'RadioButton_New_Tenant_Fee
        '
        Me.RadioButton_New_Tenant_Fee.AutoSize = true
        Me.RadioButton_New_Tenant_Fee.Location = New System.Drawing.Point(13, 164)
        Me.RadioButton_New_Tenant_Fee.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_New_Tenant_Fee.Name = "RadioButton_New_Tenant_Fee"
        Me.RadioButton_New_Tenant_Fee.Size = New System.Drawing.Size(127, 20)
        Me.RadioButton_New_Tenant_Fee.TabIndex = 2
        Me.RadioButton_New_Tenant_Fee.TabStop = true
        Me.RadioButton_New_Tenant_Fee.Text = "New Tenant Fee"
        Me.RadioButton_New_Tenant_Fee.UseVisualStyleBackColor = true
        '
        'RadioButton_Membership_Fee
        '
        Me.RadioButton_Membership_Fee.AutoSize = true
        Me.RadioButton_Membership_Fee.Location = New System.Drawing.Point(13, 136)
        Me.RadioButton_Membership_Fee.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Membership_Fee.Name = "RadioButton_Membership_Fee"
        Me.RadioButton_Membership_Fee.Size = New System.Drawing.Size(130, 20)
        Me.RadioButton_Membership_Fee.TabIndex = 1
        Me.RadioButton_Membership_Fee.TabStop = true
        Me.RadioButton_Membership_Fee.Text = "Membership Fee"
        Me.RadioButton_Membership_Fee.UseVisualStyleBackColor = true
        '
        'RadioButton_Water
        '
        Me.RadioButton_Water.AutoSize = true
        Me.RadioButton_Water.Location = New System.Drawing.Point(15, 26)
        Me.RadioButton_Water.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Water.Name = "RadioButton_Water"
        Me.RadioButton_Water.Size = New System.Drawing.Size(64, 20)
        Me.RadioButton_Water.TabIndex = 0
        Me.RadioButton_Water.TabStop = true
        Me.RadioButton_Water.Text = "Water"
        Me.RadioButton_Water.UseVisualStyleBackColor = true
        '
        'GroupBox_Water_Bill
        '
        Me.GroupBox_Water_Bill.BackColor = System.Drawing.Color.LavenderBlush
        Me.GroupBox_Water_Bill.Controls.Add(Me.CheckBox_Edit_BM_Water)
        Me.GroupBox_Water_Bill.Controls.Add(Me.CheckBox_Edit_Prev_Water)
        Me.GroupBox_Water_Bill.Controls.Add(Me.DateTimePicker_Manual_Water)
        Me.GroupBox_Water_Bill.Controls.Add(Me.TextBox_Billing_Previous_Water)
        Me.GroupBox_Water_Bill.Controls.Add(Me.Label_Previous_Billing_Month)
        Me.GroupBox_Water_Bill.Controls.Add(Me.Label_Previous_Billing_Water)
        Me.GroupBox_Water_Bill.Controls.Add(Me.Button_Compute_Water)
        Me.GroupBox_Water_Bill.Controls.Add(Me.TextBox_Rate_Water)
        Me.GroupBox_Water_Bill.Controls.Add(Me.TextBox_Consumption_Water)
        Me.GroupBox_Water_Bill.Controls.Add(Me.TextBox_Present_Water_Reading)
        Me.GroupBox_Water_Bill.Controls.Add(Me.TextBox_Previous_Water_Reading)
        Me.GroupBox_Water_Bill.Controls.Add(Me.Label_Bill_Month_Water)
        Me.GroupBox_Water_Bill.Controls.Add(Me.Label_Rate_Water)
        Me.GroupBox_Water_Bill.Controls.Add(Me.Label_Consumption_Water)
        Me.GroupBox_Water_Bill.Controls.Add(Me.Label_Present_Water)
        Me.GroupBox_Water_Bill.Controls.Add(Me.Label_Previous_Water)
        Me.GroupBox_Water_Bill.Enabled = false
        Me.GroupBox_Water_Bill.Location = New System.Drawing.Point(23, 514)
        Me.GroupBox_Water_Bill.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Water_Bill.Name = "GroupBox_Water_Bill"
        Me.GroupBox_Water_Bill.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Water_Bill.Size = New System.Drawing.Size(394, 284)
        Me.GroupBox_Water_Bill.TabIndex = 28
        Me.GroupBox_Water_Bill.TabStop = false
        Me.GroupBox_Water_Bill.Text = "Water Bill Details:"
        '
        'CheckBox_Edit_BM_Water
        '
        Me.CheckBox_Edit_BM_Water.AutoSize = true
        Me.CheckBox_Edit_BM_Water.Location = New System.Drawing.Point(332, 171)
        Me.CheckBox_Edit_BM_Water.Name = "CheckBox_Edit_BM_Water"
        Me.CheckBox_Edit_BM_Water.Size = New System.Drawing.Size(52, 20)
        Me.CheckBox_Edit_BM_Water.TabIndex = 46
        Me.CheckBox_Edit_BM_Water.Text = "Edit"
        Me.CheckBox_Edit_BM_Water.UseVisualStyleBackColor = true
        '
        'CheckBox_Edit_Prev_Water
        '
        Me.CheckBox_Edit_Prev_Water.AutoSize = true
        Me.CheckBox_Edit_Prev_Water.Location = New System.Drawing.Point(333, 88)
        Me.CheckBox_Edit_Prev_Water.Name = "CheckBox_Edit_Prev_Water"
        Me.CheckBox_Edit_Prev_Water.Size = New System.Drawing.Size(52, 20)
        Me.CheckBox_Edit_Prev_Water.TabIndex = 45
        Me.CheckBox_Edit_Prev_Water.Text = "Edit"
        Me.CheckBox_Edit_Prev_Water.UseVisualStyleBackColor = true
        '
        'DateTimePicker_Manual_Water
        '
        Me.DateTimePicker_Manual_Water.Enabled = false
        Me.DateTimePicker_Manual_Water.Location = New System.Drawing.Point(193, 168)
        Me.DateTimePicker_Manual_Water.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker_Manual_Water.Name = "DateTimePicker_Manual_Water"
        Me.DateTimePicker_Manual_Water.Size = New System.Drawing.Size(132, 22)
        Me.DateTimePicker_Manual_Water.TabIndex = 44
        '
        'TextBox_Billing_Previous_Water
        '
        Me.TextBox_Billing_Previous_Water.Enabled = false
        Me.TextBox_Billing_Previous_Water.Location = New System.Drawing.Point(193, 38)
        Me.TextBox_Billing_Previous_Water.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Billing_Previous_Water.Name = "TextBox_Billing_Previous_Water"
        Me.TextBox_Billing_Previous_Water.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Billing_Previous_Water.TabIndex = 14
        '
        'Label_Previous_Billing_Month
        '
        Me.Label_Previous_Billing_Month.AutoSize = true
        Me.Label_Previous_Billing_Month.Location = New System.Drawing.Point(145, 231)
        Me.Label_Previous_Billing_Month.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Previous_Billing_Month.Name = "Label_Previous_Billing_Month"
        Me.Label_Previous_Billing_Month.Size = New System.Drawing.Size(0, 16)
        Me.Label_Previous_Billing_Month.TabIndex = 13
        '
        'Label_Previous_Billing_Water
        '
        Me.Label_Previous_Billing_Water.AutoSize = true
        Me.Label_Previous_Billing_Water.Location = New System.Drawing.Point(62, 42)
        Me.Label_Previous_Billing_Water.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Previous_Billing_Water.Name = "Label_Previous_Billing_Water"
        Me.Label_Previous_Billing_Water.Size = New System.Drawing.Size(122, 16)
        Me.Label_Previous_Billing_Water.TabIndex = 12
        Me.Label_Previous_Billing_Water.Text = "Latest Billed Month:"
        '
        'Button_Compute_Water
        '
        Me.Button_Compute_Water.Location = New System.Drawing.Point(274, 224)
        Me.Button_Compute_Water.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Compute_Water.Name = "Button_Compute_Water"
        Me.Button_Compute_Water.Size = New System.Drawing.Size(81, 28)
        Me.Button_Compute_Water.TabIndex = 11
        Me.Button_Compute_Water.Text = "Compute"
        Me.Button_Compute_Water.UseVisualStyleBackColor = true
        '
        'TextBox_Rate_Water
        '
        Me.TextBox_Rate_Water.Enabled = false
        Me.TextBox_Rate_Water.Location = New System.Drawing.Point(193, 140)
        Me.TextBox_Rate_Water.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Rate_Water.Name = "TextBox_Rate_Water"
        Me.TextBox_Rate_Water.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Rate_Water.TabIndex = 8
        '
        'TextBox_Consumption_Water
        '
        Me.TextBox_Consumption_Water.Enabled = false
        Me.TextBox_Consumption_Water.Location = New System.Drawing.Point(128, 228)
        Me.TextBox_Consumption_Water.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Consumption_Water.Name = "TextBox_Consumption_Water"
        Me.TextBox_Consumption_Water.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Consumption_Water.TabIndex = 7
        '
        'TextBox_Present_Water_Reading
        '
        Me.TextBox_Present_Water_Reading.Location = New System.Drawing.Point(193, 113)
        Me.TextBox_Present_Water_Reading.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Present_Water_Reading.MaxLength = 11
        Me.TextBox_Present_Water_Reading.Name = "TextBox_Present_Water_Reading"
        Me.TextBox_Present_Water_Reading.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Present_Water_Reading.TabIndex = 6
        '
        'TextBox_Previous_Water_Reading
        '
        Me.TextBox_Previous_Water_Reading.Enabled = false
        Me.TextBox_Previous_Water_Reading.Location = New System.Drawing.Point(193, 86)
        Me.TextBox_Previous_Water_Reading.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Previous_Water_Reading.Name = "TextBox_Previous_Water_Reading"
        Me.TextBox_Previous_Water_Reading.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Previous_Water_Reading.TabIndex = 5
        '
        'Label_Bill_Month_Water
        '
        Me.Label_Bill_Month_Water.AutoSize = true
        Me.Label_Bill_Month_Water.Location = New System.Drawing.Point(42, 171)
        Me.Label_Bill_Month_Water.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Bill_Month_Water.Name = "Label_Bill_Month_Water"
        Me.Label_Bill_Month_Water.Size = New System.Drawing.Size(137, 16)
        Me.Label_Bill_Month_Water.TabIndex = 4
        Me.Label_Bill_Month_Water.Text = "For This Billing Month:"
        '
        'Label_Rate_Water
        '
        Me.Label_Rate_Water.AutoSize = true
        Me.Label_Rate_Water.Location = New System.Drawing.Point(151, 143)
        Me.Label_Rate_Water.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Rate_Water.Name = "Label_Rate_Water"
        Me.Label_Rate_Water.Size = New System.Drawing.Size(39, 16)
        Me.Label_Rate_Water.TabIndex = 3
        Me.Label_Rate_Water.Text = "Rate:"
        '
        'Label_Consumption_Water
        '
        Me.Label_Consumption_Water.AutoSize = true
        Me.Label_Consumption_Water.Location = New System.Drawing.Point(36, 233)
        Me.Label_Consumption_Water.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Consumption_Water.Name = "Label_Consumption_Water"
        Me.Label_Consumption_Water.Size = New System.Drawing.Size(88, 16)
        Me.Label_Consumption_Water.TabIndex = 2
        Me.Label_Consumption_Water.Text = "Consumption:"
        '
        'Label_Present_Water
        '
        Me.Label_Present_Water.AutoSize = true
        Me.Label_Present_Water.ForeColor = System.Drawing.Color.Green
        Me.Label_Present_Water.Location = New System.Drawing.Point(1, 117)
        Me.Label_Present_Water.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Present_Water.Name = "Label_Present_Water"
        Me.Label_Present_Water.Size = New System.Drawing.Size(182, 16)
        Me.Label_Present_Water.TabIndex = 1
        Me.Label_Present_Water.Text = "Enter Present Meter Reading:"
        '
        'Label_Previous_Water
        '
        Me.Label_Previous_Water.AutoSize = true
        Me.Label_Previous_Water.Location = New System.Drawing.Point(30, 91)
        Me.Label_Previous_Water.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Previous_Water.Name = "Label_Previous_Water"
        Me.Label_Previous_Water.Size = New System.Drawing.Size(155, 16)
        Me.Label_Previous_Water.TabIndex = 0
        Me.Label_Previous_Water.Text = "Previous Meter Reading:"
        '
        'GroupBox_MD
        '
        Me.GroupBox_MD.BackColor = System.Drawing.Color.LavenderBlush
        Me.GroupBox_MD.Controls.Add(Me.DateTimePicker_Manual_Monthly_Dues)
        Me.GroupBox_MD.Controls.Add(Me.Label_Select_MD)
        Me.GroupBox_MD.Controls.Add(Me.Label2)
        Me.GroupBox_MD.Enabled = false
        Me.GroupBox_MD.Location = New System.Drawing.Point(828, 514)
        Me.GroupBox_MD.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_MD.Name = "GroupBox_MD"
        Me.GroupBox_MD.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_MD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox_MD.Size = New System.Drawing.Size(277, 102)
        Me.GroupBox_MD.TabIndex = 47
        Me.GroupBox_MD.TabStop = false
        Me.GroupBox_MD.Text = "Manually-encode Monthly Dues Bill:"
        '
        'DateTimePicker_Manual_Monthly_Dues
        '
        Me.DateTimePicker_Manual_Monthly_Dues.Location = New System.Drawing.Point(50, 60)
        Me.DateTimePicker_Manual_Monthly_Dues.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker_Manual_Monthly_Dues.Name = "DateTimePicker_Manual_Monthly_Dues"
        Me.DateTimePicker_Manual_Monthly_Dues.Size = New System.Drawing.Size(132, 22)
        Me.DateTimePicker_Manual_Monthly_Dues.TabIndex = 43
        '
        'Label_Select_MD
        '
        Me.Label_Select_MD.AutoSize = true
        Me.Label_Select_MD.Location = New System.Drawing.Point(48, 39)
        Me.Label_Select_MD.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Select_MD.Name = "Label_Select_MD"
        Me.Label_Select_MD.Size = New System.Drawing.Size(129, 16)
        Me.Label_Select_MD.TabIndex = 42
        Me.Label_Select_MD.Text = "Select  Billing Month:"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(156, 158)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 16)
        Me.Label2.TabIndex = 13
        '
        'GroupBox_PF
        '
        Me.GroupBox_PF.BackColor = System.Drawing.Color.LavenderBlush
        Me.GroupBox_PF.Controls.Add(Me.DateTimePicker_Manual_Parking_Fee)
        Me.GroupBox_PF.Controls.Add(Me.Label_Select_PF)
        Me.GroupBox_PF.Controls.Add(Me.Label3)
        Me.GroupBox_PF.Enabled = false
        Me.GroupBox_PF.Location = New System.Drawing.Point(1118, 515)
        Me.GroupBox_PF.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_PF.Name = "GroupBox_PF"
        Me.GroupBox_PF.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_PF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox_PF.Size = New System.Drawing.Size(277, 102)
        Me.GroupBox_PF.TabIndex = 48
        Me.GroupBox_PF.TabStop = false
        Me.GroupBox_PF.Text = "Manually-encode Parking Fee Bill:"
        '
        'DateTimePicker_Manual_Parking_Fee
        '
        Me.DateTimePicker_Manual_Parking_Fee.Location = New System.Drawing.Point(45, 60)
        Me.DateTimePicker_Manual_Parking_Fee.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker_Manual_Parking_Fee.Name = "DateTimePicker_Manual_Parking_Fee"
        Me.DateTimePicker_Manual_Parking_Fee.Size = New System.Drawing.Size(132, 22)
        Me.DateTimePicker_Manual_Parking_Fee.TabIndex = 48
        '
        'Label_Select_PF
        '
        Me.Label_Select_PF.AutoSize = true
        Me.Label_Select_PF.Location = New System.Drawing.Point(43, 39)
        Me.Label_Select_PF.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Select_PF.Name = "Label_Select_PF"
        Me.Label_Select_PF.Size = New System.Drawing.Size(129, 16)
        Me.Label_Select_PF.TabIndex = 42
        Me.Label_Select_PF.Text = "Select  Billing Month:"
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(156, 158)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 16)
        Me.Label3.TabIndex = 13
        '
        'Label_Remarks
        '
        Me.Label_Remarks.AutoSize = true
        Me.Label_Remarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label_Remarks.ForeColor = System.Drawing.Color.White
        Me.Label_Remarks.Location = New System.Drawing.Point(23, 94)
        Me.Label_Remarks.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Remarks.Name = "Label_Remarks"
        Me.Label_Remarks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_Remarks.Size = New System.Drawing.Size(73, 18)
        Me.Label_Remarks.TabIndex = 49
        Me.Label_Remarks.Text = "Remarks:"
        '
        'GroupBox_Electricity_Bill
        '
        Me.GroupBox_Electricity_Bill.BackColor = System.Drawing.Color.LavenderBlush
        Me.GroupBox_Electricity_Bill.Controls.Add(Me.CheckBox_Edit_BM_Electricity)
        Me.GroupBox_Electricity_Bill.Controls.Add(Me.CheckBox_Edit_Prev_Electricity)
        Me.GroupBox_Electricity_Bill.Controls.Add(Me.DateTimePicker_Manual_Electricity)
        Me.GroupBox_Electricity_Bill.Controls.Add(Me.TextBox_Billing_Previous_Electricity)
        Me.GroupBox_Electricity_Bill.Controls.Add(Me.Label4)
        Me.GroupBox_Electricity_Bill.Controls.Add(Me.Label_Previous_Billing_Electricity)
        Me.GroupBox_Electricity_Bill.Controls.Add(Me.Button_Compute_Electricity)
        Me.GroupBox_Electricity_Bill.Controls.Add(Me.TextBox_Rate_Electricity)
        Me.GroupBox_Electricity_Bill.Controls.Add(Me.TextBox_Consumption_Electricity)
        Me.GroupBox_Electricity_Bill.Controls.Add(Me.TextBox_Present_Electricity_Reading)
        Me.GroupBox_Electricity_Bill.Controls.Add(Me.TextBox_Previous_Electricity_Reading)
        Me.GroupBox_Electricity_Bill.Controls.Add(Me.Label_Bill_Month_Electricity)
        Me.GroupBox_Electricity_Bill.Controls.Add(Me.Label_Rate_Electricity)
        Me.GroupBox_Electricity_Bill.Controls.Add(Me.Label_Consumption_Electricity)
        Me.GroupBox_Electricity_Bill.Controls.Add(Me.Label_Present_Electricity)
        Me.GroupBox_Electricity_Bill.Controls.Add(Me.Label_Previous_Electricity)
        Me.GroupBox_Electricity_Bill.Enabled = false
        Me.GroupBox_Electricity_Bill.Location = New System.Drawing.Point(425, 514)
        Me.GroupBox_Electricity_Bill.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Electricity_Bill.Name = "GroupBox_Electricity_Bill"
        Me.GroupBox_Electricity_Bill.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Electricity_Bill.Size = New System.Drawing.Size(394, 284)
        Me.GroupBox_Electricity_Bill.TabIndex = 46
        Me.GroupBox_Electricity_Bill.TabStop = false
        Me.GroupBox_Electricity_Bill.Text = "Electricity Bill Details:"
        '
        'CheckBox_Edit_BM_Electricity
        '
        Me.CheckBox_Edit_BM_Electricity.AutoSize = true
        Me.CheckBox_Edit_BM_Electricity.Location = New System.Drawing.Point(334, 170)
        Me.CheckBox_Edit_BM_Electricity.Name = "CheckBox_Edit_BM_Electricity"
        Me.CheckBox_Edit_BM_Electricity.Size = New System.Drawing.Size(52, 20)
        Me.CheckBox_Edit_BM_Electricity.TabIndex = 47
        Me.CheckBox_Edit_BM_Electricity.Text = "Edit"
        Me.CheckBox_Edit_BM_Electricity.UseVisualStyleBackColor = true
        '
        'CheckBox_Edit_Prev_Electricity
        '
        Me.CheckBox_Edit_Prev_Electricity.AutoSize = true
        Me.CheckBox_Edit_Prev_Electricity.Location = New System.Drawing.Point(334, 87)
        Me.CheckBox_Edit_Prev_Electricity.Name = "CheckBox_Edit_Prev_Electricity"
        Me.CheckBox_Edit_Prev_Electricity.Size = New System.Drawing.Size(52, 20)
        Me.CheckBox_Edit_Prev_Electricity.TabIndex = 47
        Me.CheckBox_Edit_Prev_Electricity.Text = "Edit"
        Me.CheckBox_Edit_Prev_Electricity.UseVisualStyleBackColor = true
        '
        'DateTimePicker_Manual_Electricity
        '
        Me.DateTimePicker_Manual_Electricity.Enabled = false
        Me.DateTimePicker_Manual_Electricity.Location = New System.Drawing.Point(195, 169)
        Me.DateTimePicker_Manual_Electricity.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker_Manual_Electricity.Name = "DateTimePicker_Manual_Electricity"
        Me.DateTimePicker_Manual_Electricity.Size = New System.Drawing.Size(132, 22)
        Me.DateTimePicker_Manual_Electricity.TabIndex = 41
        '
        'TextBox_Billing_Previous_Electricity
        '
        Me.TextBox_Billing_Previous_Electricity.Enabled = false
        Me.TextBox_Billing_Previous_Electricity.Location = New System.Drawing.Point(195, 39)
        Me.TextBox_Billing_Previous_Electricity.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Billing_Previous_Electricity.Name = "TextBox_Billing_Previous_Electricity"
        Me.TextBox_Billing_Previous_Electricity.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Billing_Previous_Electricity.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(156, 227)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 16)
        Me.Label4.TabIndex = 13
        '
        'Label_Previous_Billing_Electricity
        '
        Me.Label_Previous_Billing_Electricity.AutoSize = true
        Me.Label_Previous_Billing_Electricity.Location = New System.Drawing.Point(65, 41)
        Me.Label_Previous_Billing_Electricity.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Previous_Billing_Electricity.Name = "Label_Previous_Billing_Electricity"
        Me.Label_Previous_Billing_Electricity.Size = New System.Drawing.Size(122, 16)
        Me.Label_Previous_Billing_Electricity.TabIndex = 12
        Me.Label_Previous_Billing_Electricity.Text = "Latest Billed Month:"
        '
        'Button_Compute_Electricity
        '
        Me.Button_Compute_Electricity.Location = New System.Drawing.Point(275, 224)
        Me.Button_Compute_Electricity.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Compute_Electricity.Name = "Button_Compute_Electricity"
        Me.Button_Compute_Electricity.Size = New System.Drawing.Size(81, 28)
        Me.Button_Compute_Electricity.TabIndex = 11
        Me.Button_Compute_Electricity.Text = "Compute"
        Me.Button_Compute_Electricity.UseVisualStyleBackColor = true
        '
        'TextBox_Rate_Electricity
        '
        Me.TextBox_Rate_Electricity.Enabled = false
        Me.TextBox_Rate_Electricity.Location = New System.Drawing.Point(195, 140)
        Me.TextBox_Rate_Electricity.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Rate_Electricity.Name = "TextBox_Rate_Electricity"
        Me.TextBox_Rate_Electricity.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Rate_Electricity.TabIndex = 8
        '
        'TextBox_Consumption_Electricity
        '
        Me.TextBox_Consumption_Electricity.Enabled = false
        Me.TextBox_Consumption_Electricity.Location = New System.Drawing.Point(127, 228)
        Me.TextBox_Consumption_Electricity.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Consumption_Electricity.Name = "TextBox_Consumption_Electricity"
        Me.TextBox_Consumption_Electricity.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Consumption_Electricity.TabIndex = 7
        '
        'TextBox_Present_Electricity_Reading
        '
        Me.TextBox_Present_Electricity_Reading.Location = New System.Drawing.Point(195, 112)
        Me.TextBox_Present_Electricity_Reading.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Present_Electricity_Reading.MaxLength = 11
        Me.TextBox_Present_Electricity_Reading.Name = "TextBox_Present_Electricity_Reading"
        Me.TextBox_Present_Electricity_Reading.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Present_Electricity_Reading.TabIndex = 6
        '
        'TextBox_Previous_Electricity_Reading
        '
        Me.TextBox_Previous_Electricity_Reading.Enabled = false
        Me.TextBox_Previous_Electricity_Reading.Location = New System.Drawing.Point(195, 85)
        Me.TextBox_Previous_Electricity_Reading.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Previous_Electricity_Reading.Name = "TextBox_Previous_Electricity_Reading"
        Me.TextBox_Previous_Electricity_Reading.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Previous_Electricity_Reading.TabIndex = 5
        '
        'Label_Bill_Month_Electricity
        '
        Me.Label_Bill_Month_Electricity.AutoSize = true
        Me.Label_Bill_Month_Electricity.Location = New System.Drawing.Point(41, 174)
        Me.Label_Bill_Month_Electricity.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Bill_Month_Electricity.Name = "Label_Bill_Month_Electricity"
        Me.Label_Bill_Month_Electricity.Size = New System.Drawing.Size(140, 16)
        Me.Label_Bill_Month_Electricity.TabIndex = 4
        Me.Label_Bill_Month_Electricity.Text = "For This  Billing Month:"
        '
        'Label_Rate_Electricity
        '
        Me.Label_Rate_Electricity.AutoSize = true
        Me.Label_Rate_Electricity.Location = New System.Drawing.Point(152, 144)
        Me.Label_Rate_Electricity.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Rate_Electricity.Name = "Label_Rate_Electricity"
        Me.Label_Rate_Electricity.Size = New System.Drawing.Size(39, 16)
        Me.Label_Rate_Electricity.TabIndex = 3
        Me.Label_Rate_Electricity.Text = "Rate:"
        '
        'Label_Consumption_Electricity
        '
        Me.Label_Consumption_Electricity.AutoSize = true
        Me.Label_Consumption_Electricity.Location = New System.Drawing.Point(35, 233)
        Me.Label_Consumption_Electricity.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Consumption_Electricity.Name = "Label_Consumption_Electricity"
        Me.Label_Consumption_Electricity.Size = New System.Drawing.Size(88, 16)
        Me.Label_Consumption_Electricity.TabIndex = 2
        Me.Label_Consumption_Electricity.Text = "Consumption:"
        '
        'Label_Present_Electricity
        '
        Me.Label_Present_Electricity.AutoSize = true
        Me.Label_Present_Electricity.ForeColor = System.Drawing.Color.Green
        Me.Label_Present_Electricity.Location = New System.Drawing.Point(2, 117)
        Me.Label_Present_Electricity.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Present_Electricity.Name = "Label_Present_Electricity"
        Me.Label_Present_Electricity.Size = New System.Drawing.Size(182, 16)
        Me.Label_Present_Electricity.TabIndex = 1
        Me.Label_Present_Electricity.Text = "Enter Present Meter Reading:"
        '
        'Label_Previous_Electricity
        '
        Me.Label_Previous_Electricity.AutoSize = true
        Me.Label_Previous_Electricity.Location = New System.Drawing.Point(33, 91)
        Me.Label_Previous_Electricity.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Previous_Electricity.Name = "Label_Previous_Electricity"
        Me.Label_Previous_Electricity.Size = New System.Drawing.Size(155, 16)
        Me.Label_Previous_Electricity.TabIndex = 0
        Me.Label_Previous_Electricity.Text = "Previous Meter Reading:"
        '
        'Button_Bill_Manual
        '
        Me.Button_Bill_Manual.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Button_Bill_Manual.ForeColor = System.Drawing.Color.Green
        Me.Button_Bill_Manual.Location = New System.Drawing.Point(273, 21)
        Me.Button_Bill_Manual.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Bill_Manual.Name = "Button_Bill_Manual"
        Me.Button_Bill_Manual.Size = New System.Drawing.Size(83, 48)
        Me.Button_Bill_Manual.TabIndex = 52
        Me.Button_Bill_Manual.Text = "Bill"
        Me.Button_Bill_Manual.UseVisualStyleBackColor = true
        '
        'Button_Cancel
        '
        Me.Button_Cancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Button_Cancel.ForeColor = System.Drawing.Color.Red
        Me.Button_Cancel.Location = New System.Drawing.Point(375, 21)
        Me.Button_Cancel.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(105, 48)
        Me.Button_Cancel.TabIndex = 53
        Me.Button_Cancel.Text = "Cancel"
        Me.Button_Cancel.UseVisualStyleBackColor = true
        '
        'Label_help
        '
        Me.Label_help.AutoSize = true
        Me.Label_help.Location = New System.Drawing.Point(409, 482)
        Me.Label_help.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_help.Name = "Label_help"
        Me.Label_help.Size = New System.Drawing.Size(374, 16)
        Me.Label_help.TabIndex = 123
        Me.Label_help.Text = "Right-click anywhere in a ROW to access the dropdown menu."
        '
        'Label_Minimum
        '
        Me.Label_Minimum.AutoSize = true
        Me.Label_Minimum.ForeColor = System.Drawing.Color.White
        Me.Label_Minimum.Location = New System.Drawing.Point(102, 65)
        Me.Label_Minimum.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Minimum.Name = "Label_Minimum"
        Me.Label_Minimum.Size = New System.Drawing.Size(158, 16)
        Me.Label_Minimum.TabIndex = 46
        Me.Label_Minimum.Text = "Minimum Amount Applied"
        Me.Label_Minimum.Visible = false
        '
        'GroupBox_Amount
        '
        Me.GroupBox_Amount.BackColor = System.Drawing.Color.Magenta
        Me.GroupBox_Amount.Controls.Add(Me.Label_Remarks)
        Me.GroupBox_Amount.Controls.Add(Me.Label_Minimum)
        Me.GroupBox_Amount.Controls.Add(Me.Label_Amount)
        Me.GroupBox_Amount.Controls.Add(Me.Textbox_Amount)
        Me.GroupBox_Amount.Controls.Add(Me.Button_Cancel)
        Me.GroupBox_Amount.Controls.Add(Me.Textbox_Remarks)
        Me.GroupBox_Amount.Controls.Add(Me.Button_Bill_Manual)
        Me.GroupBox_Amount.Enabled = false
        Me.GroupBox_Amount.ForeColor = System.Drawing.Color.White
        Me.GroupBox_Amount.Location = New System.Drawing.Point(892, 644)
        Me.GroupBox_Amount.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Amount.Name = "GroupBox_Amount"
        Me.GroupBox_Amount.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Amount.Size = New System.Drawing.Size(503, 154)
        Me.GroupBox_Amount.TabIndex = 48
        Me.GroupBox_Amount.TabStop = false
        '
        'Button_Cancel_Delete
        '
        Me.Button_Cancel_Delete.Location = New System.Drawing.Point(225, 197)
        Me.Button_Cancel_Delete.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Cancel_Delete.Name = "Button_Cancel_Delete"
        Me.Button_Cancel_Delete.Size = New System.Drawing.Size(76, 28)
        Me.Button_Cancel_Delete.TabIndex = 126
        Me.Button_Cancel_Delete.Text = "Cancel"
        Me.Button_Cancel_Delete.UseVisualStyleBackColor = true
        '
        'DataGridView_Billing
        '
        Me.DataGridView_Billing.AllowUserToAddRows = false
        Me.DataGridView_Billing.AllowUserToDeleteRows = false
        Me.DataGridView_Billing.AllowUserToResizeColumns = false
        Me.DataGridView_Billing.AllowUserToResizeRows = false
        Me.DataGridView_Billing.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView_Billing.BackgroundColor = System.Drawing.SystemColors.Info
        Me.DataGridView_Billing.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Billing.ContextMenuStrip = Me.ContextMenuStripEditor
        Me.DataGridView_Billing.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView_Billing.Location = New System.Drawing.Point(407, 58)
        Me.DataGridView_Billing.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView_Billing.MultiSelect = false
        Me.DataGridView_Billing.Name = "DataGridView_Billing"
        Me.DataGridView_Billing.RowHeadersVisible = false
        Me.DataGridView_Billing.RowHeadersWidth = 50
        Me.DataGridView_Billing.Size = New System.Drawing.Size(990, 422)
        Me.DataGridView_Billing.TabIndex = 1
        '
        'TextBoxSearch
        '
        Me.TextBoxSearch.BackColor = System.Drawing.SystemColors.Info
        Me.TextBoxSearch.Location = New System.Drawing.Point(407, 11)
        Me.TextBoxSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxSearch.MaxLength = 1000
        Me.TextBoxSearch.Name = "TextBoxSearch"
        Me.TextBoxSearch.Size = New System.Drawing.Size(382, 22)
        Me.TextBoxSearch.TabIndex = 20
        '
        'Button_Random
        '
        Me.Button_Random.Location = New System.Drawing.Point(1080, 8)
        Me.Button_Random.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Random.Name = "Button_Random"
        Me.Button_Random.Size = New System.Drawing.Size(91, 28)
        Me.Button_Random.TabIndex = 30
        Me.Button_Random.Text = "Button_Random"
        Me.Button_Random.UseVisualStyleBackColor = true
        Me.Button_Random.Visible = false
        '
        'TextBox_Log
        '
        Me.TextBox_Log.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_Log.Location = New System.Drawing.Point(1011, 8)
        Me.TextBox_Log.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Log.Multiline = true
        Me.TextBox_Log.Name = "TextBox_Log"
        Me.TextBox_Log.Size = New System.Drawing.Size(61, 28)
        Me.TextBox_Log.TabIndex = 37
        Me.TextBox_Log.Visible = false
        '
        'Label_Officer
        '
        Me.Label_Officer.AutoSize = true
        Me.Label_Officer.Location = New System.Drawing.Point(1179, 14)
        Me.Label_Officer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Officer.Name = "Label_Officer"
        Me.Label_Officer.Size = New System.Drawing.Size(52, 16)
        Me.Label_Officer.TabIndex = 38
        Me.Label_Officer.Text = "Officer?"
        Me.Label_Officer.Visible = false
        '
        'RadioButton_Officer_Yes
        '
        Me.RadioButton_Officer_Yes.AutoSize = true
        Me.RadioButton_Officer_Yes.Enabled = false
        Me.RadioButton_Officer_Yes.Location = New System.Drawing.Point(1238, 11)
        Me.RadioButton_Officer_Yes.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Officer_Yes.Name = "RadioButton_Officer_Yes"
        Me.RadioButton_Officer_Yes.Size = New System.Drawing.Size(52, 20)
        Me.RadioButton_Officer_Yes.TabIndex = 39
        Me.RadioButton_Officer_Yes.TabStop = true
        Me.RadioButton_Officer_Yes.Text = "Yes"
        Me.RadioButton_Officer_Yes.UseVisualStyleBackColor = true
        Me.RadioButton_Officer_Yes.Visible = false
        '
        'RadioButton_Officer_No
        '
        Me.RadioButton_Officer_No.AutoSize = true
        Me.RadioButton_Officer_No.Enabled = false
        Me.RadioButton_Officer_No.Location = New System.Drawing.Point(1298, 11)
        Me.RadioButton_Officer_No.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Officer_No.Name = "RadioButton_Officer_No"
        Me.RadioButton_Officer_No.Size = New System.Drawing.Size(46, 20)
        Me.RadioButton_Officer_No.TabIndex = 40
        Me.RadioButton_Officer_No.TabStop = true
        Me.RadioButton_Officer_No.Text = "No"
        Me.RadioButton_Officer_No.UseVisualStyleBackColor = true
        Me.RadioButton_Officer_No.Visible = false
        '
        'Label_To_Be_Deleted
        '
        Me.Label_To_Be_Deleted.AutoSize = true
        Me.Label_To_Be_Deleted.Location = New System.Drawing.Point(5, 45)
        Me.Label_To_Be_Deleted.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_To_Be_Deleted.Name = "Label_To_Be_Deleted"
        Me.Label_To_Be_Deleted.Size = New System.Drawing.Size(307, 16)
        Me.Label_To_Be_Deleted.TabIndex = 127
        Me.Label_To_Be_Deleted.Text = "Transaction Reference Number TO BE DELETED:"
        '
        'Label_Unit_Number
        '
        Me.Label_Unit_Number.AutoSize = true
        Me.Label_Unit_Number.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label_Unit_Number.Location = New System.Drawing.Point(161, 13)
        Me.Label_Unit_Number.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Unit_Number.Name = "Label_Unit_Number"
        Me.Label_Unit_Number.Size = New System.Drawing.Size(0, 25)
        Me.Label_Unit_Number.TabIndex = 51
        '
        'Textbox_Transaction_Reference_Number
        '
        Me.Textbox_Transaction_Reference_Number.Enabled = false
        Me.Textbox_Transaction_Reference_Number.Location = New System.Drawing.Point(218, 54)
        Me.Textbox_Transaction_Reference_Number.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Transaction_Reference_Number.Name = "Textbox_Transaction_Reference_Number"
        Me.Textbox_Transaction_Reference_Number.Size = New System.Drawing.Size(161, 22)
        Me.Textbox_Transaction_Reference_Number.TabIndex = 13
        '
        'Textbox_Transaction_Date
        '
        Me.Textbox_Transaction_Date.Enabled = false
        Me.Textbox_Transaction_Date.Location = New System.Drawing.Point(132, 82)
        Me.Textbox_Transaction_Date.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Transaction_Date.Name = "Textbox_Transaction_Date"
        Me.Textbox_Transaction_Date.Size = New System.Drawing.Size(247, 22)
        Me.Textbox_Transaction_Date.TabIndex = 12
        '
        'Textbox_First_Name
        '
        Me.Textbox_First_Name.Enabled = false
        Me.Textbox_First_Name.Location = New System.Drawing.Point(132, 167)
        Me.Textbox_First_Name.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_First_Name.Name = "Textbox_First_Name"
        Me.Textbox_First_Name.Size = New System.Drawing.Size(247, 22)
        Me.Textbox_First_Name.TabIndex = 11
        '
        'Textbox_Last_Name
        '
        Me.Textbox_Last_Name.Enabled = false
        Me.Textbox_Last_Name.Location = New System.Drawing.Point(132, 139)
        Me.Textbox_Last_Name.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Last_Name.Name = "Textbox_Last_Name"
        Me.Textbox_Last_Name.Size = New System.Drawing.Size(247, 22)
        Me.Textbox_Last_Name.TabIndex = 10
        '
        'Textbox_Account_Number
        '
        Me.Textbox_Account_Number.Enabled = false
        Me.Textbox_Account_Number.Location = New System.Drawing.Point(132, 110)
        Me.Textbox_Account_Number.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Account_Number.Name = "Textbox_Account_Number"
        Me.Textbox_Account_Number.Size = New System.Drawing.Size(247, 22)
        Me.Textbox_Account_Number.TabIndex = 9
        '
        'Label_Transaction_Reference_Number
        '
        Me.Label_Transaction_Reference_Number.AutoSize = true
        Me.Label_Transaction_Reference_Number.Location = New System.Drawing.Point(9, 57)
        Me.Label_Transaction_Reference_Number.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Transaction_Reference_Number.Name = "Label_Transaction_Reference_Number"
        Me.Label_Transaction_Reference_Number.Size = New System.Drawing.Size(198, 16)
        Me.Label_Transaction_Reference_Number.TabIndex = 6
        Me.Label_Transaction_Reference_Number.Text = "Transaction Reference Number:"
        '
        'Label_Date_Time
        '
        Me.Label_Date_Time.AutoSize = true
        Me.Label_Date_Time.Location = New System.Drawing.Point(8, 86)
        Me.Label_Date_Time.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Date_Time.Name = "Label_Date_Time"
        Me.Label_Date_Time.Size = New System.Drawing.Size(113, 16)
        Me.Label_Date_Time.TabIndex = 5
        Me.Label_Date_Time.Text = "Transaction Date:"
        '
        'Label_First_Name
        '
        Me.Label_First_Name.AutoSize = true
        Me.Label_First_Name.Location = New System.Drawing.Point(50, 171)
        Me.Label_First_Name.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_First_Name.Name = "Label_First_Name"
        Me.Label_First_Name.Size = New System.Drawing.Size(75, 16)
        Me.Label_First_Name.TabIndex = 4
        Me.Label_First_Name.Text = "First Name:"
        '
        'Label_Last_Name
        '
        Me.Label_Last_Name.AutoSize = true
        Me.Label_Last_Name.Location = New System.Drawing.Point(49, 142)
        Me.Label_Last_Name.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Last_Name.Name = "Label_Last_Name"
        Me.Label_Last_Name.Size = New System.Drawing.Size(75, 16)
        Me.Label_Last_Name.TabIndex = 3
        Me.Label_Last_Name.Text = "Last Name:"
        '
        'Label_Account_Number
        '
        Me.Label_Account_Number.AutoSize = true
        Me.Label_Account_Number.Location = New System.Drawing.Point(10, 114)
        Me.Label_Account_Number.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Account_Number.Name = "Label_Account_Number"
        Me.Label_Account_Number.Size = New System.Drawing.Size(109, 16)
        Me.Label_Account_Number.TabIndex = 2
        Me.Label_Account_Number.Text = "Account Number:"
        '
        'Label_Unit
        '
        Me.Label_Unit.AutoSize = true
        Me.Label_Unit.Location = New System.Drawing.Point(37, 18)
        Me.Label_Unit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Unit.Name = "Label_Unit"
        Me.Label_Unit.Size = New System.Drawing.Size(84, 16)
        Me.Label_Unit.TabIndex = 50
        Me.Label_Unit.Text = "Unit Number:"
        '
        'GroupBox_Unit
        '
        Me.GroupBox_Unit.Controls.Add(Me.Label_Unit)
        Me.GroupBox_Unit.Controls.Add(Me.Label_Account_Number)
        Me.GroupBox_Unit.Controls.Add(Me.Label_Last_Name)
        Me.GroupBox_Unit.Controls.Add(Me.Label_First_Name)
        Me.GroupBox_Unit.Controls.Add(Me.Label_Date_Time)
        Me.GroupBox_Unit.Controls.Add(Me.Label_Transaction_Reference_Number)
        Me.GroupBox_Unit.Controls.Add(Me.Textbox_Account_Number)
        Me.GroupBox_Unit.Controls.Add(Me.Textbox_Last_Name)
        Me.GroupBox_Unit.Controls.Add(Me.Textbox_First_Name)
        Me.GroupBox_Unit.Controls.Add(Me.Textbox_Transaction_Date)
        Me.GroupBox_Unit.Controls.Add(Me.Textbox_Transaction_Reference_Number)
        Me.GroupBox_Unit.Controls.Add(Me.Label_Unit_Number)
        Me.GroupBox_Unit.Location = New System.Drawing.Point(6, 1)
        Me.GroupBox_Unit.Name = "GroupBox_Unit"
        Me.GroupBox_Unit.Size = New System.Drawing.Size(390, 193)
        Me.GroupBox_Unit.TabIndex = 124
        Me.GroupBox_Unit.TabStop = false
        '
        'GroupBox_Delete_Billing
        '
        Me.GroupBox_Delete_Billing.BackColor = System.Drawing.Color.MistyRose
        Me.GroupBox_Delete_Billing.Controls.Add(Me.Label_TRN_To_Be_Deleted)
        Me.GroupBox_Delete_Billing.Controls.Add(Me.Label_Delete_Bill)
        Me.GroupBox_Delete_Billing.Controls.Add(Me.Label_Delete_Billing)
        Me.GroupBox_Delete_Billing.Controls.Add(Me.Button_Delete)
        Me.GroupBox_Delete_Billing.Controls.Add(Me.Label_To_Be_Deleted)
        Me.GroupBox_Delete_Billing.Controls.Add(Me.Button_Cancel_Delete)
        Me.GroupBox_Delete_Billing.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox_Delete_Billing.ForeColor = System.Drawing.Color.Black
        Me.GroupBox_Delete_Billing.Location = New System.Drawing.Point(27, 211)
        Me.GroupBox_Delete_Billing.Name = "GroupBox_Delete_Billing"
        Me.GroupBox_Delete_Billing.Size = New System.Drawing.Size(332, 238)
        Me.GroupBox_Delete_Billing.TabIndex = 128
        Me.GroupBox_Delete_Billing.TabStop = false
        Me.GroupBox_Delete_Billing.Text = "Warning!, DELETE action can not be undone."
        '
        'Label_TRN_To_Be_Deleted
        '
        Me.Label_TRN_To_Be_Deleted.AutoSize = true
        Me.Label_TRN_To_Be_Deleted.ForeColor = System.Drawing.Color.Green
        Me.Label_TRN_To_Be_Deleted.Location = New System.Drawing.Point(6, 66)
        Me.Label_TRN_To_Be_Deleted.Name = "Label_TRN_To_Be_Deleted"
        Me.Label_TRN_To_Be_Deleted.Size = New System.Drawing.Size(36, 16)
        Me.Label_TRN_To_Be_Deleted.TabIndex = 130
        Me.Label_TRN_To_Be_Deleted.Text = "TRN"
        '
        'Label_Delete_Bill
        '
        Me.Label_Delete_Bill.AutoSize = true
        Me.Label_Delete_Bill.ForeColor = System.Drawing.Color.Green
        Me.Label_Delete_Bill.Location = New System.Drawing.Point(5, 137)
        Me.Label_Delete_Bill.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Delete_Bill.Name = "Label_Delete_Bill"
        Me.Label_Delete_Bill.Size = New System.Drawing.Size(113, 16)
        Me.Label_Delete_Bill.TabIndex = 129
        Me.Label_Delete_Bill.Text = "Transaction Type"
        Me.Label_Delete_Bill.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label_Delete_Billing
        '
        Me.Label_Delete_Billing.AutoSize = true
        Me.Label_Delete_Billing.Location = New System.Drawing.Point(5, 116)
        Me.Label_Delete_Billing.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Delete_Billing.Name = "Label_Delete_Billing"
        Me.Label_Delete_Billing.Size = New System.Drawing.Size(116, 16)
        Me.Label_Delete_Billing.TabIndex = 128
        Me.Label_Delete_Billing.Text = "Transaction Type:"
        '
        'Button_Clear
        '
        Me.Button_Clear.Location = New System.Drawing.Point(879, 9)
        Me.Button_Clear.Name = "Button_Clear"
        Me.Button_Clear.Size = New System.Drawing.Size(75, 26)
        Me.Button_Clear.TabIndex = 165
        Me.Button_Clear.Text = "Clear"
        Me.Button_Clear.UseVisualStyleBackColor = true
        '
        'Button_Search
        '
        Me.Button_Search.Location = New System.Drawing.Point(798, 9)
        Me.Button_Search.Name = "Button_Search"
        Me.Button_Search.Size = New System.Drawing.Size(75, 26)
        Me.Button_Search.TabIndex = 164
        Me.Button_Search.Text = "Search"
        Me.Button_Search.UseVisualStyleBackColor = true
        '
        'Label_Search
        '
        Me.Label_Search.AutoSize = true
        Me.Label_Search.Location = New System.Drawing.Point(409, 38)
        Me.Label_Search.Name = "Label_Search"
        Me.Label_Search.Size = New System.Drawing.Size(316, 16)
        Me.Label_Search.TabIndex = 166
        Me.Label_Search.Text = "Search by TRANSACTION REFERENCE NUMBER"
        '
        'Billing
        '
        Me.AcceptButton = Me.Button_Bill_Manual
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8!, 16!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1419, 814)
        Me.Controls.Add(Me.Label_Search)
        Me.Controls.Add(Me.Button_Clear)
        Me.Controls.Add(Me.Button_Search)
        Me.Controls.Add(Me.GroupBox_Bill_Type)
        Me.Controls.Add(Me.RadioButton_Officer_No)
        Me.Controls.Add(Me.RadioButton_Officer_Yes)
        Me.Controls.Add(Me.Label_Officer)
        Me.Controls.Add(Me.Label_help)
        Me.Controls.Add(Me.TextBox_Log)
        Me.Controls.Add(Me.GroupBox_Electricity_Bill)
        Me.Controls.Add(Me.Button_Random)
        Me.Controls.Add(Me.TextBoxSearch)
        Me.Controls.Add(Me.DataGridView_Billing)
        Me.Controls.Add(Me.GroupBox_PF)
        Me.Controls.Add(Me.GroupBox_MD)
        Me.Controls.Add(Me.GroupBox_Water_Bill)
        Me.Controls.Add(Me.GroupBox_Amount)
        Me.Controls.Add(Me.GroupBox_Unit)
        Me.Controls.Add(Me.GroupBox_Delete_Billing)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "Billing"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Unit Transaction (AlbeLia®) - Billing"
        Me.ContextMenuStripEditor.ResumeLayout(false)
        Me.GroupBox_Bill_Type.ResumeLayout(false)
        Me.GroupBox_Bill_Type.PerformLayout
        Me.GroupBox_Water_Bill.ResumeLayout(false)
        Me.GroupBox_Water_Bill.PerformLayout
        Me.GroupBox_MD.ResumeLayout(false)
        Me.GroupBox_MD.PerformLayout
        Me.GroupBox_PF.ResumeLayout(false)
        Me.GroupBox_PF.PerformLayout
        Me.GroupBox_Electricity_Bill.ResumeLayout(false)
        Me.GroupBox_Electricity_Bill.PerformLayout
        Me.GroupBox_Amount.ResumeLayout(false)
        Me.GroupBox_Amount.PerformLayout
        CType(Me.DataGridView_Billing,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox_Unit.ResumeLayout(false)
        Me.GroupBox_Unit.PerformLayout
        Me.GroupBox_Delete_Billing.ResumeLayout(false)
        Me.GroupBox_Delete_Billing.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

End Class
