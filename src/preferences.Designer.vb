Partial Class preferences
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(preferences))
        Me.Label_PW = New System.Windows.Forms.Label()
        Me.Label_Water_Rate = New System.Windows.Forms.Label()
        Me.TextBox_Water_Rate = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox_Water_Minimum = New System.Windows.Forms.TextBox()
        Me.Label_Parking_Fee = New System.Windows.Forms.Label()
        Me.TextBox_Parking_Fee = New System.Windows.Forms.TextBox()
        Me.TextBox_Log = New System.Windows.Forms.TextBox()
        Me.TextBox_Incentive = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox_Membership_FA = New System.Windows.Forms.TextBox()
        Me.TextBox_New_Tenant_FA = New System.Windows.Forms.TextBox()
        Me.TextBox_Water_Connection = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label_Preferences = New System.Windows.Forms.Label()
        Me.Label_HOA_Name = New System.Windows.Forms.Label()
        Me.TextBox_HOA_Name = New System.Windows.Forms.TextBox()
        Me.Label_NOU = New System.Windows.Forms.Label()
        Me.Label_Select_Billing = New System.Windows.Forms.Label()
        Me.CheckBox_Water = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Electricity = New System.Windows.Forms.CheckBox()
        Me.TextBox_Electricity_Minimum = New System.Windows.Forms.TextBox()
        Me.Label_Water_Minimum_Electricity = New System.Windows.Forms.Label()
        Me.TextBox_Electricity_Rate = New System.Windows.Forms.TextBox()
        Me.Label_Electricity_Rate = New System.Windows.Forms.Label()
        Me.TextBox_Electricity_Connection = New System.Windows.Forms.TextBox()
        Me.Label_Electricity_Conn_Fee = New System.Windows.Forms.Label()
        Me.CheckBox_Parking = New System.Windows.Forms.CheckBox()
        Me.CheckBox_New_Tenant = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Other = New System.Windows.Forms.CheckBox()
        Me.Label_Updating = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Button_Preferences_Save = New System.Windows.Forms.Button()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.PictureBox_Apartment = New System.Windows.Forms.PictureBox()
        Me.PictureBox_Condo = New System.Windows.Forms.PictureBox()
        Me.PictureBox_Village = New System.Windows.Forms.PictureBox()
        Me.TextBox_KB_ID = New System.Windows.Forms.TextBox()
        Me.Button_Preferences_Update = New System.Windows.Forms.Button()
        Me.CheckBox_OMI = New System.Windows.Forms.CheckBox()
        Me.Label_Connecting = New System.Windows.Forms.Label()
        Me.RadioButton_Monthly_Dues_PSM = New System.Windows.Forms.RadioButton()
        Me.TextBox_Membership_PSM = New System.Windows.Forms.TextBox()
        Me.RadioButton_Membership_PSM = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Membership_FA = New System.Windows.Forms.RadioButton()
        Me.TextBox_New_Tenant_PSM = New System.Windows.Forms.TextBox()
        Me.RadioButton_New_Tenant_PSM = New System.Windows.Forms.RadioButton()
        Me.RadioButton_New_Tenant_FA = New System.Windows.Forms.RadioButton()
        Me.TextBox_Monthly_Dues_FA = New System.Windows.Forms.TextBox()
        Me.CheckBox_Monthly_Dues = New System.Windows.Forms.CheckBox()
        Me.RadioButton_Monthly_Dues_FA = New System.Windows.Forms.RadioButton()
        Me.TextBox_Monthly_Dues_PSM = New System.Windows.Forms.TextBox()
        Me.CheckBox_Membership = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label_Number_Of_Units = New System.Windows.Forms.Label()
        Me.Label_Password = New System.Windows.Forms.Label()
        Me.TextBox_Gmail_ID = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox_App_Password = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        CType(Me.PictureBox_Apartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Condo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Village, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label_PW
        '
        Me.Label_PW.AutoSize = True
        Me.Label_PW.Location = New System.Drawing.Point(173, 117)
        Me.Label_PW.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_PW.Name = "Label_PW"
        Me.Label_PW.Size = New System.Drawing.Size(151, 16)
        Me.Label_PW.TabIndex = 0
        Me.Label_PW.Text = "Administrator Password:"
        '
        'Label_Water_Rate
        '
        Me.Label_Water_Rate.AutoSize = True
        Me.Label_Water_Rate.ForeColor = System.Drawing.Color.DarkViolet
        Me.Label_Water_Rate.Location = New System.Drawing.Point(201, 452)
        Me.Label_Water_Rate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Water_Rate.Name = "Label_Water_Rate"
        Me.Label_Water_Rate.Size = New System.Drawing.Size(176, 16)
        Me.Label_Water_Rate.TabIndex = 1
        Me.Label_Water_Rate.Text = "Water Rate Per Cubic Meter:"
        '
        'TextBox_Water_Rate
        '
        Me.TextBox_Water_Rate.Enabled = False
        Me.TextBox_Water_Rate.Location = New System.Drawing.Point(399, 443)
        Me.TextBox_Water_Rate.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Water_Rate.MaxLength = 4
        Me.TextBox_Water_Rate.Name = "TextBox_Water_Rate"
        Me.TextBox_Water_Rate.Size = New System.Drawing.Size(143, 22)
        Me.TextBox_Water_Rate.TabIndex = 21
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.DarkViolet
        Me.Label2.Location = New System.Drawing.Point(199, 478)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(178, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Water Monthly Minimum Fee:"
        '
        'TextBox_Water_Minimum
        '
        Me.TextBox_Water_Minimum.Enabled = False
        Me.TextBox_Water_Minimum.Location = New System.Drawing.Point(399, 469)
        Me.TextBox_Water_Minimum.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Water_Minimum.MaxLength = 4
        Me.TextBox_Water_Minimum.Name = "TextBox_Water_Minimum"
        Me.TextBox_Water_Minimum.Size = New System.Drawing.Size(143, 22)
        Me.TextBox_Water_Minimum.TabIndex = 22
        '
        'Label_Parking_Fee
        '
        Me.Label_Parking_Fee.AutoSize = True
        Me.Label_Parking_Fee.ForeColor = System.Drawing.Color.DarkViolet
        Me.Label_Parking_Fee.Location = New System.Drawing.Point(174, 643)
        Me.Label_Parking_Fee.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Parking_Fee.Name = "Label_Parking_Fee"
        Me.Label_Parking_Fee.Size = New System.Drawing.Size(204, 16)
        Me.Label_Parking_Fee.TabIndex = 10
        Me.Label_Parking_Fee.Text = "Parking Monthly Fee Per Vehicle:"
        '
        'TextBox_Parking_Fee
        '
        Me.TextBox_Parking_Fee.Enabled = False
        Me.TextBox_Parking_Fee.Location = New System.Drawing.Point(399, 635)
        Me.TextBox_Parking_Fee.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Parking_Fee.MaxLength = 4
        Me.TextBox_Parking_Fee.Name = "TextBox_Parking_Fee"
        Me.TextBox_Parking_Fee.Size = New System.Drawing.Size(143, 22)
        Me.TextBox_Parking_Fee.TabIndex = 29
        '
        'TextBox_Log
        '
        Me.TextBox_Log.Location = New System.Drawing.Point(1153, 7)
        Me.TextBox_Log.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Log.Multiline = True
        Me.TextBox_Log.Name = "TextBox_Log"
        Me.TextBox_Log.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Log.Size = New System.Drawing.Size(248, 27)
        Me.TextBox_Log.TabIndex = 45
        Me.TextBox_Log.Visible = False
        '
        'TextBox_Incentive
        '
        Me.TextBox_Incentive.Location = New System.Drawing.Point(337, 170)
        Me.TextBox_Incentive.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Incentive.MaxLength = 5
        Me.TextBox_Incentive.Name = "TextBox_Incentive"
        Me.TextBox_Incentive.Size = New System.Drawing.Size(143, 22)
        Me.TextBox_Incentive.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(117, 178)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(201, 16)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "Officer Monthly Incentive Amount:"
        '
        'TextBox_Membership_FA
        '
        Me.TextBox_Membership_FA.Enabled = False
        Me.TextBox_Membership_FA.Location = New System.Drawing.Point(399, 304)
        Me.TextBox_Membership_FA.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Membership_FA.MaxLength = 5
        Me.TextBox_Membership_FA.Name = "TextBox_Membership_FA"
        Me.TextBox_Membership_FA.Size = New System.Drawing.Size(143, 22)
        Me.TextBox_Membership_FA.TabIndex = 12
        '
        'TextBox_New_Tenant_FA
        '
        Me.TextBox_New_Tenant_FA.Enabled = False
        Me.TextBox_New_Tenant_FA.Location = New System.Drawing.Point(399, 374)
        Me.TextBox_New_Tenant_FA.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_New_Tenant_FA.MaxLength = 5
        Me.TextBox_New_Tenant_FA.Name = "TextBox_New_Tenant_FA"
        Me.TextBox_New_Tenant_FA.Size = New System.Drawing.Size(143, 22)
        Me.TextBox_New_Tenant_FA.TabIndex = 17
        '
        'TextBox_Water_Connection
        '
        Me.TextBox_Water_Connection.Enabled = False
        Me.TextBox_Water_Connection.Location = New System.Drawing.Point(399, 495)
        Me.TextBox_Water_Connection.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Water_Connection.MaxLength = 5
        Me.TextBox_Water_Connection.Name = "TextBox_Water_Connection"
        Me.TextBox_Water_Connection.Size = New System.Drawing.Size(143, 22)
        Me.TextBox_Water_Connection.TabIndex = 23
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.DarkViolet
        Me.Label8.Location = New System.Drawing.Point(235, 504)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(143, 16)
        Me.Label8.TabIndex = 55
        Me.Label8.Text = "Water Connection Fee:"
        '
        'Label_Preferences
        '
        Me.Label_Preferences.AutoSize = True
        Me.Label_Preferences.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Preferences.Location = New System.Drawing.Point(8, 12)
        Me.Label_Preferences.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Preferences.Name = "Label_Preferences"
        Me.Label_Preferences.Size = New System.Drawing.Size(107, 24)
        Me.Label_Preferences.TabIndex = 58
        Me.Label_Preferences.Text = "Preferences:"
        '
        'Label_HOA_Name
        '
        Me.Label_HOA_Name.AutoSize = True
        Me.Label_HOA_Name.Location = New System.Drawing.Point(3, 53)
        Me.Label_HOA_Name.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_HOA_Name.Name = "Label_HOA_Name"
        Me.Label_HOA_Name.Size = New System.Drawing.Size(448, 16)
        Me.Label_HOA_Name.TabIndex = 59
        Me.Label_HOA_Name.Text = "Name of the homeowner association of village, condominium or apartment:"
        '
        'TextBox_HOA_Name
        '
        Me.TextBox_HOA_Name.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox_HOA_Name.Location = New System.Drawing.Point(484, 45)
        Me.TextBox_HOA_Name.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_HOA_Name.Name = "TextBox_HOA_Name"
        Me.TextBox_HOA_Name.Size = New System.Drawing.Size(431, 22)
        Me.TextBox_HOA_Name.TabIndex = 1
        '
        'Label_NOU
        '
        Me.Label_NOU.AutoSize = True
        Me.Label_NOU.Location = New System.Drawing.Point(93, 82)
        Me.Label_NOU.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_NOU.Name = "Label_NOU"
        Me.Label_NOU.Size = New System.Drawing.Size(229, 16)
        Me.Label_NOU.TabIndex = 61
        Me.Label_NOU.Text = "Maximum number of units subscribed:"
        '
        'Label_Select_Billing
        '
        Me.Label_Select_Billing.AutoSize = True
        Me.Label_Select_Billing.Font = New System.Drawing.Font("Arial Narrow", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Select_Billing.ForeColor = System.Drawing.Color.Green
        Me.Label_Select_Billing.Location = New System.Drawing.Point(8, 207)
        Me.Label_Select_Billing.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Select_Billing.Name = "Label_Select_Billing"
        Me.Label_Select_Billing.Size = New System.Drawing.Size(426, 22)
        Me.Label_Select_Billing.TabIndex = 63
        Me.Label_Select_Billing.Text = "Select the type of bills that will be billed to the homeowners:"
        '
        'CheckBox_Water
        '
        Me.CheckBox_Water.AutoSize = True
        Me.CheckBox_Water.ForeColor = System.Drawing.Color.DarkViolet
        Me.CheckBox_Water.Location = New System.Drawing.Point(7, 450)
        Me.CheckBox_Water.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox_Water.Name = "CheckBox_Water"
        Me.CheckBox_Water.Size = New System.Drawing.Size(65, 20)
        Me.CheckBox_Water.TabIndex = 20
        Me.CheckBox_Water.Text = "Water"
        Me.CheckBox_Water.UseVisualStyleBackColor = True
        '
        'CheckBox_Electricity
        '
        Me.CheckBox_Electricity.AutoSize = True
        Me.CheckBox_Electricity.ForeColor = System.Drawing.Color.DarkRed
        Me.CheckBox_Electricity.Location = New System.Drawing.Point(7, 547)
        Me.CheckBox_Electricity.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox_Electricity.Name = "CheckBox_Electricity"
        Me.CheckBox_Electricity.Size = New System.Drawing.Size(86, 20)
        Me.CheckBox_Electricity.TabIndex = 24
        Me.CheckBox_Electricity.Text = "Electricity"
        Me.CheckBox_Electricity.UseVisualStyleBackColor = True
        '
        'TextBox_Electricity_Minimum
        '
        Me.TextBox_Electricity_Minimum.Enabled = False
        Me.TextBox_Electricity_Minimum.Location = New System.Drawing.Point(399, 565)
        Me.TextBox_Electricity_Minimum.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Electricity_Minimum.MaxLength = 4
        Me.TextBox_Electricity_Minimum.Name = "TextBox_Electricity_Minimum"
        Me.TextBox_Electricity_Minimum.Size = New System.Drawing.Size(143, 22)
        Me.TextBox_Electricity_Minimum.TabIndex = 26
        '
        'Label_Water_Minimum_Electricity
        '
        Me.Label_Water_Minimum_Electricity.AutoSize = True
        Me.Label_Water_Minimum_Electricity.ForeColor = System.Drawing.Color.DarkRed
        Me.Label_Water_Minimum_Electricity.Location = New System.Drawing.Point(180, 573)
        Me.Label_Water_Minimum_Electricity.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Water_Minimum_Electricity.Name = "Label_Water_Minimum_Electricity"
        Me.Label_Water_Minimum_Electricity.Size = New System.Drawing.Size(199, 16)
        Me.Label_Water_Minimum_Electricity.TabIndex = 69
        Me.Label_Water_Minimum_Electricity.Text = "Electricity Monthly Minimum Fee:"
        '
        'TextBox_Electricity_Rate
        '
        Me.TextBox_Electricity_Rate.Enabled = False
        Me.TextBox_Electricity_Rate.Location = New System.Drawing.Point(399, 539)
        Me.TextBox_Electricity_Rate.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Electricity_Rate.MaxLength = 4
        Me.TextBox_Electricity_Rate.Name = "TextBox_Electricity_Rate"
        Me.TextBox_Electricity_Rate.Size = New System.Drawing.Size(143, 22)
        Me.TextBox_Electricity_Rate.TabIndex = 25
        '
        'Label_Electricity_Rate
        '
        Me.Label_Electricity_Rate.AutoSize = True
        Me.Label_Electricity_Rate.ForeColor = System.Drawing.Color.DarkRed
        Me.Label_Electricity_Rate.Location = New System.Drawing.Point(217, 548)
        Me.Label_Electricity_Rate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Electricity_Rate.Name = "Label_Electricity_Rate"
        Me.Label_Electricity_Rate.Size = New System.Drawing.Size(160, 16)
        Me.Label_Electricity_Rate.TabIndex = 67
        Me.Label_Electricity_Rate.Text = "Electricity Rate Per kWHr:"
        '
        'TextBox_Electricity_Connection
        '
        Me.TextBox_Electricity_Connection.Enabled = False
        Me.TextBox_Electricity_Connection.Location = New System.Drawing.Point(399, 591)
        Me.TextBox_Electricity_Connection.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Electricity_Connection.MaxLength = 5
        Me.TextBox_Electricity_Connection.Name = "TextBox_Electricity_Connection"
        Me.TextBox_Electricity_Connection.Size = New System.Drawing.Size(143, 22)
        Me.TextBox_Electricity_Connection.TabIndex = 27
        '
        'Label_Electricity_Conn_Fee
        '
        Me.Label_Electricity_Conn_Fee.AutoSize = True
        Me.Label_Electricity_Conn_Fee.ForeColor = System.Drawing.Color.DarkRed
        Me.Label_Electricity_Conn_Fee.Location = New System.Drawing.Point(214, 599)
        Me.Label_Electricity_Conn_Fee.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Electricity_Conn_Fee.Name = "Label_Electricity_Conn_Fee"
        Me.Label_Electricity_Conn_Fee.Size = New System.Drawing.Size(164, 16)
        Me.Label_Electricity_Conn_Fee.TabIndex = 71
        Me.Label_Electricity_Conn_Fee.Text = "Electricity Connection Fee:"
        '
        'CheckBox_Parking
        '
        Me.CheckBox_Parking.AutoSize = True
        Me.CheckBox_Parking.ForeColor = System.Drawing.Color.DarkViolet
        Me.CheckBox_Parking.Location = New System.Drawing.Point(7, 643)
        Me.CheckBox_Parking.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox_Parking.Name = "CheckBox_Parking"
        Me.CheckBox_Parking.Size = New System.Drawing.Size(102, 20)
        Me.CheckBox_Parking.TabIndex = 28
        Me.CheckBox_Parking.Text = "Parking Fee"
        Me.CheckBox_Parking.UseVisualStyleBackColor = True
        '
        'CheckBox_New_Tenant
        '
        Me.CheckBox_New_Tenant.AutoSize = True
        Me.CheckBox_New_Tenant.ForeColor = System.Drawing.Color.DarkRed
        Me.CheckBox_New_Tenant.Location = New System.Drawing.Point(7, 380)
        Me.CheckBox_New_Tenant.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox_New_Tenant.Name = "CheckBox_New_Tenant"
        Me.CheckBox_New_Tenant.Size = New System.Drawing.Size(128, 20)
        Me.CheckBox_New_Tenant.TabIndex = 15
        Me.CheckBox_New_Tenant.Text = "New Tenant Fee"
        Me.CheckBox_New_Tenant.UseVisualStyleBackColor = True
        '
        'CheckBox_Other
        '
        Me.CheckBox_Other.AutoSize = True
        Me.CheckBox_Other.ForeColor = System.Drawing.Color.DarkRed
        Me.CheckBox_Other.Location = New System.Drawing.Point(7, 687)
        Me.CheckBox_Other.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox_Other.Name = "CheckBox_Other"
        Me.CheckBox_Other.Size = New System.Drawing.Size(95, 20)
        Me.CheckBox_Other.TabIndex = 30
        Me.CheckBox_Other.Text = "Other Fees"
        Me.CheckBox_Other.UseVisualStyleBackColor = True
        '
        'Label_Updating
        '
        Me.Label_Updating.AutoSize = True
        Me.Label_Updating.ForeColor = System.Drawing.Color.Red
        Me.Label_Updating.Location = New System.Drawing.Point(4, 751)
        Me.Label_Updating.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Updating.Name = "Label_Updating"
        Me.Label_Updating.Size = New System.Drawing.Size(145, 16)
        Me.Label_Updating.TabIndex = 79
        Me.Label_Updating.Text = "Updating, please wait..."
        Me.Label_Updating.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 771)
        Me.ProgressBar1.Margin = New System.Windows.Forms.Padding(4)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(534, 28)
        Me.ProgressBar1.TabIndex = 78
        Me.ProgressBar1.Visible = False
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(761, 209)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 16)
        Me.Label1.TabIndex = 82
        Me.Label1.Text = "Example 1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(1224, 151)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 16)
        Me.Label3.TabIndex = 83
        Me.Label3.Text = "Example 2"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(659, 469)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 16)
        Me.Label4.TabIndex = 85
        Me.Label4.Text = "Example 3"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.DeepPink
        Me.Label9.Location = New System.Drawing.Point(924, 53)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(475, 17)
        Me.Label9.TabIndex = 86
        Me.Label9.Text = "Example 1: XYZ Village, Example 2: ABC Condo, Example 3: AZ Apartment"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.DeepPink
        Me.Label10.Location = New System.Drawing.Point(489, 85)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(327, 17)
        Me.Label10.TabIndex = 87
        Me.Label10.Text = "This can be changed during subscription payment."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.DeepPink
        Me.Label12.Location = New System.Drawing.Point(488, 117)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(356, 17)
        Me.Label12.TabIndex = 89
        Me.Label12.Text = "This is generated by the program, can not be changed."
        '
        'Button_Preferences_Save
        '
        Me.Button_Preferences_Save.Location = New System.Drawing.Point(8, 719)
        Me.Button_Preferences_Save.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Preferences_Save.Name = "Button_Preferences_Save"
        Me.Button_Preferences_Save.Size = New System.Drawing.Size(143, 28)
        Me.Button_Preferences_Save.TabIndex = 31
        Me.Button_Preferences_Save.Text = "Save"
        Me.Button_Preferences_Save.UseVisualStyleBackColor = True
        Me.Button_Preferences_Save.Visible = False
        '
        'BackgroundWorker2
        '
        Me.BackgroundWorker2.WorkerReportsProgress = True
        '
        'PictureBox_Apartment
        '
        Me.PictureBox_Apartment.Image = My.Resources.Resources.apartment
        Me.PictureBox_Apartment.Location = New System.Drawing.Point(661, 485)
        Me.PictureBox_Apartment.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox_Apartment.Name = "PictureBox_Apartment"
        Me.PictureBox_Apartment.Size = New System.Drawing.Size(701, 316)
        Me.PictureBox_Apartment.TabIndex = 84
        Me.PictureBox_Apartment.TabStop = False
        '
        'PictureBox_Condo
        '
        Me.PictureBox_Condo.Image = My.Resources.Resources.condo
        Me.PictureBox_Condo.Location = New System.Drawing.Point(1228, 167)
        Me.PictureBox_Condo.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox_Condo.Name = "PictureBox_Condo"
        Me.PictureBox_Condo.Size = New System.Drawing.Size(135, 303)
        Me.PictureBox_Condo.TabIndex = 81
        Me.PictureBox_Condo.TabStop = False
        '
        'PictureBox_Village
        '
        Me.PictureBox_Village.Image = My.Resources.Resources.village
        Me.PictureBox_Village.Location = New System.Drawing.Point(765, 225)
        Me.PictureBox_Village.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox_Village.Name = "PictureBox_Village"
        Me.PictureBox_Village.Size = New System.Drawing.Size(451, 246)
        Me.PictureBox_Village.TabIndex = 80
        Me.PictureBox_Village.TabStop = False
        '
        'TextBox_KB_ID
        '
        Me.TextBox_KB_ID.Location = New System.Drawing.Point(172, 12)
        Me.TextBox_KB_ID.Name = "TextBox_KB_ID"
        Me.TextBox_KB_ID.Size = New System.Drawing.Size(100, 22)
        Me.TextBox_KB_ID.TabIndex = 91
        Me.TextBox_KB_ID.Visible = False
        '
        'Button_Preferences_Update
        '
        Me.Button_Preferences_Update.Location = New System.Drawing.Point(399, 719)
        Me.Button_Preferences_Update.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Preferences_Update.Name = "Button_Preferences_Update"
        Me.Button_Preferences_Update.Size = New System.Drawing.Size(143, 28)
        Me.Button_Preferences_Update.TabIndex = 32
        Me.Button_Preferences_Update.Text = "Update"
        Me.Button_Preferences_Update.UseVisualStyleBackColor = True
        Me.Button_Preferences_Update.Visible = False
        '
        'CheckBox_OMI
        '
        Me.CheckBox_OMI.AutoSize = True
        Me.CheckBox_OMI.Checked = True
        Me.CheckBox_OMI.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_OMI.Location = New System.Drawing.Point(487, 174)
        Me.CheckBox_OMI.Name = "CheckBox_OMI"
        Me.CheckBox_OMI.Size = New System.Drawing.Size(117, 20)
        Me.CheckBox_OMI.TabIndex = 33
        Me.CheckBox_OMI.Text = "Not applicable"
        Me.CheckBox_OMI.UseVisualStyleBackColor = True
        '
        'Label_Connecting
        '
        Me.Label_Connecting.AutoSize = True
        Me.Label_Connecting.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Connecting.ForeColor = System.Drawing.Color.Red
        Me.Label_Connecting.Location = New System.Drawing.Point(396, 751)
        Me.Label_Connecting.Name = "Label_Connecting"
        Me.Label_Connecting.Size = New System.Drawing.Size(127, 15)
        Me.Label_Connecting.TabIndex = 94
        Me.Label_Connecting.Text = "Connecting to cloud ..."
        Me.Label_Connecting.Visible = False
        '
        'RadioButton_Monthly_Dues_PSM
        '
        Me.RadioButton_Monthly_Dues_PSM.AutoSize = True
        Me.RadioButton_Monthly_Dues_PSM.ForeColor = System.Drawing.Color.DarkRed
        Me.RadioButton_Monthly_Dues_PSM.Location = New System.Drawing.Point(8, 33)
        Me.RadioButton_Monthly_Dues_PSM.Name = "RadioButton_Monthly_Dues_PSM"
        Me.RadioButton_Monthly_Dues_PSM.Size = New System.Drawing.Size(231, 20)
        Me.RadioButton_Monthly_Dues_PSM.TabIndex = 8
        Me.RadioButton_Monthly_Dues_PSM.Text = "Per Square Meter Amount Per Unit"
        Me.RadioButton_Monthly_Dues_PSM.UseVisualStyleBackColor = True
        '
        'TextBox_Membership_PSM
        '
        Me.TextBox_Membership_PSM.Enabled = False
        Me.TextBox_Membership_PSM.Location = New System.Drawing.Point(399, 330)
        Me.TextBox_Membership_PSM.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Membership_PSM.MaxLength = 4
        Me.TextBox_Membership_PSM.Name = "TextBox_Membership_PSM"
        Me.TextBox_Membership_PSM.Size = New System.Drawing.Size(143, 22)
        Me.TextBox_Membership_PSM.TabIndex = 14
        '
        'RadioButton_Membership_PSM
        '
        Me.RadioButton_Membership_PSM.AutoSize = True
        Me.RadioButton_Membership_PSM.ForeColor = System.Drawing.Color.DarkViolet
        Me.RadioButton_Membership_PSM.Location = New System.Drawing.Point(146, 336)
        Me.RadioButton_Membership_PSM.Name = "RadioButton_Membership_PSM"
        Me.RadioButton_Membership_PSM.Size = New System.Drawing.Size(231, 20)
        Me.RadioButton_Membership_PSM.TabIndex = 13
        Me.RadioButton_Membership_PSM.Text = "Per Square Meter Amount Per Unit"
        Me.RadioButton_Membership_PSM.UseVisualStyleBackColor = True
        '
        'RadioButton_Membership_FA
        '
        Me.RadioButton_Membership_FA.AutoSize = True
        Me.RadioButton_Membership_FA.ForeColor = System.Drawing.Color.DarkViolet
        Me.RadioButton_Membership_FA.Location = New System.Drawing.Point(146, 310)
        Me.RadioButton_Membership_FA.Name = "RadioButton_Membership_FA"
        Me.RadioButton_Membership_FA.Size = New System.Drawing.Size(159, 20)
        Me.RadioButton_Membership_FA.TabIndex = 11
        Me.RadioButton_Membership_FA.Text = "Fixed Amount Per Unit"
        Me.RadioButton_Membership_FA.UseVisualStyleBackColor = True
        '
        'TextBox_New_Tenant_PSM
        '
        Me.TextBox_New_Tenant_PSM.Enabled = False
        Me.TextBox_New_Tenant_PSM.Location = New System.Drawing.Point(399, 400)
        Me.TextBox_New_Tenant_PSM.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_New_Tenant_PSM.MaxLength = 4
        Me.TextBox_New_Tenant_PSM.Name = "TextBox_New_Tenant_PSM"
        Me.TextBox_New_Tenant_PSM.Size = New System.Drawing.Size(143, 22)
        Me.TextBox_New_Tenant_PSM.TabIndex = 19
        '
        'RadioButton_New_Tenant_PSM
        '
        Me.RadioButton_New_Tenant_PSM.AutoSize = True
        Me.RadioButton_New_Tenant_PSM.ForeColor = System.Drawing.Color.DarkRed
        Me.RadioButton_New_Tenant_PSM.Location = New System.Drawing.Point(7, 33)
        Me.RadioButton_New_Tenant_PSM.Name = "RadioButton_New_Tenant_PSM"
        Me.RadioButton_New_Tenant_PSM.Size = New System.Drawing.Size(231, 20)
        Me.RadioButton_New_Tenant_PSM.TabIndex = 18
        Me.RadioButton_New_Tenant_PSM.Text = "Per Square Meter Amount Per Unit"
        Me.RadioButton_New_Tenant_PSM.UseVisualStyleBackColor = True
        '
        'RadioButton_New_Tenant_FA
        '
        Me.RadioButton_New_Tenant_FA.AutoSize = True
        Me.RadioButton_New_Tenant_FA.ForeColor = System.Drawing.Color.DarkRed
        Me.RadioButton_New_Tenant_FA.Location = New System.Drawing.Point(7, 9)
        Me.RadioButton_New_Tenant_FA.Name = "RadioButton_New_Tenant_FA"
        Me.RadioButton_New_Tenant_FA.Size = New System.Drawing.Size(159, 20)
        Me.RadioButton_New_Tenant_FA.TabIndex = 16
        Me.RadioButton_New_Tenant_FA.Text = "Fixed Amount Per Unit"
        Me.RadioButton_New_Tenant_FA.UseVisualStyleBackColor = True
        '
        'TextBox_Monthly_Dues_FA
        '
        Me.TextBox_Monthly_Dues_FA.Enabled = False
        Me.TextBox_Monthly_Dues_FA.Location = New System.Drawing.Point(399, 235)
        Me.TextBox_Monthly_Dues_FA.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Monthly_Dues_FA.MaxLength = 5
        Me.TextBox_Monthly_Dues_FA.Name = "TextBox_Monthly_Dues_FA"
        Me.TextBox_Monthly_Dues_FA.Size = New System.Drawing.Size(143, 22)
        Me.TextBox_Monthly_Dues_FA.TabIndex = 7
        '
        'CheckBox_Monthly_Dues
        '
        Me.CheckBox_Monthly_Dues.AutoSize = True
        Me.CheckBox_Monthly_Dues.ForeColor = System.Drawing.Color.DarkRed
        Me.CheckBox_Monthly_Dues.Location = New System.Drawing.Point(7, 242)
        Me.CheckBox_Monthly_Dues.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox_Monthly_Dues.Name = "CheckBox_Monthly_Dues"
        Me.CheckBox_Monthly_Dues.Size = New System.Drawing.Size(110, 20)
        Me.CheckBox_Monthly_Dues.TabIndex = 5
        Me.CheckBox_Monthly_Dues.Text = "Monthly Dues"
        Me.CheckBox_Monthly_Dues.UseVisualStyleBackColor = True
        '
        'RadioButton_Monthly_Dues_FA
        '
        Me.RadioButton_Monthly_Dues_FA.AutoSize = True
        Me.RadioButton_Monthly_Dues_FA.ForeColor = System.Drawing.Color.DarkRed
        Me.RadioButton_Monthly_Dues_FA.Location = New System.Drawing.Point(8, 10)
        Me.RadioButton_Monthly_Dues_FA.Name = "RadioButton_Monthly_Dues_FA"
        Me.RadioButton_Monthly_Dues_FA.Size = New System.Drawing.Size(159, 20)
        Me.RadioButton_Monthly_Dues_FA.TabIndex = 6
        Me.RadioButton_Monthly_Dues_FA.Text = "Fixed Amount Per Unit"
        Me.RadioButton_Monthly_Dues_FA.UseVisualStyleBackColor = True
        '
        'TextBox_Monthly_Dues_PSM
        '
        Me.TextBox_Monthly_Dues_PSM.Enabled = False
        Me.TextBox_Monthly_Dues_PSM.Location = New System.Drawing.Point(399, 261)
        Me.TextBox_Monthly_Dues_PSM.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Monthly_Dues_PSM.MaxLength = 4
        Me.TextBox_Monthly_Dues_PSM.Name = "TextBox_Monthly_Dues_PSM"
        Me.TextBox_Monthly_Dues_PSM.Size = New System.Drawing.Size(143, 22)
        Me.TextBox_Monthly_Dues_PSM.TabIndex = 9
        '
        'CheckBox_Membership
        '
        Me.CheckBox_Membership.AutoSize = True
        Me.CheckBox_Membership.ForeColor = System.Drawing.Color.DarkViolet
        Me.CheckBox_Membership.Location = New System.Drawing.Point(7, 311)
        Me.CheckBox_Membership.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox_Membership.Name = "CheckBox_Membership"
        Me.CheckBox_Membership.Size = New System.Drawing.Size(131, 20)
        Me.CheckBox_Membership.TabIndex = 10
        Me.CheckBox_Membership.Text = "Membership Fee"
        Me.CheckBox_Membership.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton_Monthly_Dues_FA)
        Me.GroupBox1.Controls.Add(Me.RadioButton_Monthly_Dues_PSM)
        Me.GroupBox1.Location = New System.Drawing.Point(138, 232)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(248, 60)
        Me.GroupBox1.TabIndex = 96
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton_New_Tenant_FA)
        Me.GroupBox2.Controls.Add(Me.RadioButton_New_Tenant_PSM)
        Me.GroupBox2.Location = New System.Drawing.Point(139, 371)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(248, 60)
        Me.GroupBox2.TabIndex = 97
        Me.GroupBox2.TabStop = False
        '
        'Label_Number_Of_Units
        '
        Me.Label_Number_Of_Units.AutoSize = True
        Me.Label_Number_Of_Units.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Number_Of_Units.ForeColor = System.Drawing.Color.Red
        Me.Label_Number_Of_Units.Location = New System.Drawing.Point(343, 80)
        Me.Label_Number_Of_Units.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Number_Of_Units.Name = "Label_Number_Of_Units"
        Me.Label_Number_Of_Units.Size = New System.Drawing.Size(33, 18)
        Me.Label_Number_Of_Units.TabIndex = 98
        Me.Label_Number_Of_Units.Text = "nou"
        '
        'Label_Password
        '
        Me.Label_Password.AutoSize = True
        Me.Label_Password.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Password.ForeColor = System.Drawing.Color.Red
        Me.Label_Password.Location = New System.Drawing.Point(342, 114)
        Me.Label_Password.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Password.Name = "Label_Password"
        Me.Label_Password.Size = New System.Drawing.Size(27, 18)
        Me.Label_Password.TabIndex = 99
        Me.Label_Password.Text = "pw"
        '
        'TextBox_Gmail_ID
        '
        Me.TextBox_Gmail_ID.ForeColor = System.Drawing.Color.DarkViolet
        Me.TextBox_Gmail_ID.Location = New System.Drawing.Point(337, 142)
        Me.TextBox_Gmail_ID.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Gmail_ID.MaxLength = 30
        Me.TextBox_Gmail_ID.Name = "TextBox_Gmail_ID"
        Me.TextBox_Gmail_ID.Size = New System.Drawing.Size(143, 22)
        Me.TextBox_Gmail_ID.TabIndex = 100
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(222, 148)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 16)
        Me.Label6.TabIndex = 101
        Me.Label6.Text = "Gmail Account:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DarkViolet
        Me.Label7.Location = New System.Drawing.Point(479, 145)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 18)
        Me.Label7.TabIndex = 102
        Me.Label7.Text = "@gmail.com"
        '
        'TextBox_App_Password
        '
        Me.TextBox_App_Password.Location = New System.Drawing.Point(684, 142)
        Me.TextBox_App_Password.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_App_Password.MaxLength = 30
        Me.TextBox_App_Password.Name = "TextBox_App_Password"
        Me.TextBox_App_Password.Size = New System.Drawing.Size(143, 22)
        Me.TextBox_App_Password.TabIndex = 103
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(582, 148)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(98, 16)
        Me.Label11.TabIndex = 104
        Me.Label11.Text = "App Password:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.DeepPink
        Me.Label13.Location = New System.Drawing.Point(829, 146)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(367, 17)
        Me.Label13.TabIndex = 105
        Me.Label13.Text = "This GMail account is the sender email of the association"
        '
        'preferences
        '
        Me.AcceptButton = Me.Button_Preferences_Save
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1419, 814)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TextBox_App_Password)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextBox_Gmail_ID)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label_Password)
        Me.Controls.Add(Me.Label_Number_Of_Units)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.RadioButton_Membership_PSM)
        Me.Controls.Add(Me.TextBox_New_Tenant_PSM)
        Me.Controls.Add(Me.RadioButton_Membership_FA)
        Me.Controls.Add(Me.TextBox_Membership_PSM)
        Me.Controls.Add(Me.TextBox_Monthly_Dues_PSM)
        Me.Controls.Add(Me.Label_Connecting)
        Me.Controls.Add(Me.CheckBox_OMI)
        Me.Controls.Add(Me.Button_Preferences_Update)
        Me.Controls.Add(Me.TextBox_KB_ID)
        Me.Controls.Add(Me.Button_Preferences_Save)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.PictureBox_Apartment)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox_Condo)
        Me.Controls.Add(Me.PictureBox_Village)
        Me.Controls.Add(Me.Label_Updating)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.CheckBox_Other)
        Me.Controls.Add(Me.CheckBox_New_Tenant)
        Me.Controls.Add(Me.CheckBox_Membership)
        Me.Controls.Add(Me.CheckBox_Parking)
        Me.Controls.Add(Me.TextBox_Electricity_Connection)
        Me.Controls.Add(Me.Label_Electricity_Conn_Fee)
        Me.Controls.Add(Me.TextBox_Electricity_Minimum)
        Me.Controls.Add(Me.Label_Water_Minimum_Electricity)
        Me.Controls.Add(Me.TextBox_Electricity_Rate)
        Me.Controls.Add(Me.Label_Electricity_Rate)
        Me.Controls.Add(Me.CheckBox_Electricity)
        Me.Controls.Add(Me.CheckBox_Water)
        Me.Controls.Add(Me.CheckBox_Monthly_Dues)
        Me.Controls.Add(Me.Label_Select_Billing)
        Me.Controls.Add(Me.Label_NOU)
        Me.Controls.Add(Me.TextBox_HOA_Name)
        Me.Controls.Add(Me.Label_HOA_Name)
        Me.Controls.Add(Me.Label_Preferences)
        Me.Controls.Add(Me.TextBox_Water_Connection)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TextBox_New_Tenant_FA)
        Me.Controls.Add(Me.TextBox_Membership_FA)
        Me.Controls.Add(Me.TextBox_Incentive)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox_Log)
        Me.Controls.Add(Me.TextBox_Parking_Fee)
        Me.Controls.Add(Me.TextBox_Monthly_Dues_FA)
        Me.Controls.Add(Me.Label_Parking_Fee)
        Me.Controls.Add(Me.TextBox_Water_Minimum)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox_Water_Rate)
        Me.Controls.Add(Me.Label_Water_Rate)
        Me.Controls.Add(Me.Label_PW)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "preferences"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AlbeLia® - Preferences"
        CType(Me.PictureBox_Apartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Condo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Village, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
