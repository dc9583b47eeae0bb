Partial Class reports
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(reports))
        Me.DataGridViewReports = New System.Windows.Forms.DataGridView()
        Me.TextBox_Total_Unpaid = New System.Windows.Forms.TextBox()
        Me.TextBox_Total_Paid = New System.Windows.Forms.TextBox()
        Me.Label_Total_Paid = New System.Windows.Forms.Label()
        Me.Label_Water = New System.Windows.Forms.Label()
        Me.Label_Membership = New System.Windows.Forms.Label()
        Me.Label_New_Tenant = New System.Windows.Forms.Label()
        Me.Label_Water_Connection = New System.Windows.Forms.Label()
        Me.Label_Monthly = New System.Windows.Forms.Label()
        Me.Label_Parking = New System.Windows.Forms.Label()
        Me.Label_Others = New System.Windows.Forms.Label()
        Me.TextBox_Monthly_Dues_Paid = New System.Windows.Forms.TextBox()
        Me.TextBox_Monthly_Dues_Unpaid = New System.Windows.Forms.TextBox()
        Me.TextBox_Water_Unpaid = New System.Windows.Forms.TextBox()
        Me.TextBox_Water_Paid = New System.Windows.Forms.TextBox()
        Me.TextBox_Parking_Fee_Unpaid = New System.Windows.Forms.TextBox()
        Me.TextBox_Parking_Fee_Paid = New System.Windows.Forms.TextBox()
        Me.TextBox_Membership_Fee_Unpaid = New System.Windows.Forms.TextBox()
        Me.TextBox_Membership_Fee_Paid = New System.Windows.Forms.TextBox()
        Me.TextBox_New_Tenant_Fee_Unpaid = New System.Windows.Forms.TextBox()
        Me.TextBox_New_Tenant_Fee_Paid = New System.Windows.Forms.TextBox()
        Me.TextBox_Water_Connection_Fee_Unpaid = New System.Windows.Forms.TextBox()
        Me.TextBox_Water_Connection_Fee_Paid = New System.Windows.Forms.TextBox()
        Me.TextBox_Others_Unpaid = New System.Windows.Forms.TextBox()
        Me.TextBox_Others_Paid = New System.Windows.Forms.TextBox()
        Me.Label_Paid = New System.Windows.Forms.Label()
        Me.Label_Unpaid = New System.Windows.Forms.Label()
        Me.GroupBox_Collection_Status = New System.Windows.Forms.GroupBox()
        Me.TextBox_Electricity_Connection_Fee_Unpaid = New System.Windows.Forms.TextBox()
        Me.TextBox_Electricity_Connection_Fee_Paid = New System.Windows.Forms.TextBox()
        Me.Label_Electricity_Connection = New System.Windows.Forms.Label()
        Me.Label_Electricity = New System.Windows.Forms.Label()
        Me.TextBox_Electricity_Unpaid = New System.Windows.Forms.TextBox()
        Me.TextBox_Electricity_Paid = New System.Windows.Forms.TextBox()
        Me.GroupBox_Transaction = New System.Windows.Forms.GroupBox()
        Me.Label_Leftclick = New System.Windows.Forms.Label()
        Me.Label_AN = New System.Windows.Forms.Label()
        Me.Label_UN = New System.Windows.Forms.Label()
        Me.Label_FN = New System.Windows.Forms.Label()
        Me.Label_LN = New System.Windows.Forms.Label()
        Me.Label_TDU = New System.Windows.Forms.Label()
        Me.Label_TDP = New System.Windows.Forms.Label()
        Me.Label_PR = New System.Windows.Forms.Label()
        Me.Label_R = New System.Windows.Forms.Label()
        Me.Label_FMY = New System.Windows.Forms.Label()
        Me.Label_P = New System.Windows.Forms.Label()
        Me.Label_A = New System.Windows.Forms.Label()
        Me.Label_BS = New System.Windows.Forms.Label()
        Me.Label_TT = New System.Windows.Forms.Label()
        Me.Label_TRN = New System.Windows.Forms.Label()
        Me.Label_TD = New System.Windows.Forms.Label()
        Me.Label_Account_Number = New System.Windows.Forms.Label()
        Me.Label_Unit_Number = New System.Windows.Forms.Label()
        Me.Label_First_Name = New System.Windows.Forms.Label()
        Me.Label_Last_Name = New System.Windows.Forms.Label()
        Me.Label_Transaction_Date_Used = New System.Windows.Forms.Label()
        Me.Label_Transaction_Date_Paid = New System.Windows.Forms.Label()
        Me.Label_Payment_Reference = New System.Windows.Forms.Label()
        Me.Label_Remarks = New System.Windows.Forms.Label()
        Me.Label_For_Month_Year = New System.Windows.Forms.Label()
        Me.Label_Particulars = New System.Windows.Forms.Label()
        Me.Label_Amount = New System.Windows.Forms.Label()
        Me.Label_Bill_Status = New System.Windows.Forms.Label()
        Me.Label_Transaction_Type = New System.Windows.Forms.Label()
        Me.Label_Transaction_Reference_Number = New System.Windows.Forms.Label()
        Me.Label_Transaction_Date = New System.Windows.Forms.Label()
        Me.GroupBox_Summary = New System.Windows.Forms.GroupBox()
        Me.TextBox_OMI_Unused = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox_Total_Discount_Given = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox_Advance_Payment_Unused = New System.Windows.Forms.TextBox()
        Me.TextBox_Total_Not_Yet_Collected = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox_Advance_Payment_Used = New System.Windows.Forms.TextBox()
        Me.TextBox_OMI_Used = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox_Total_Balance = New System.Windows.Forms.TextBox()
        Me.TextBox_Total_Expenses = New System.Windows.Forms.TextBox()
        Me.TextBox_Total_Other_Income = New System.Windows.Forms.TextBox()
        Me.TextBox_Total_Collected = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxSearch = New System.Windows.Forms.TextBox()
        Me.TextBox_Log = New System.Windows.Forms.TextBox()
        Me.Button_Notepad_Financial = New System.Windows.Forms.Button()
        Me.TextBox_Account_Number = New System.Windows.Forms.TextBox()
        Me.Button_Export_To_Excel = New System.Windows.Forms.Button()
        Me.ProgressBar_Excel = New System.Windows.Forms.ProgressBar()
        Me.Label_Exporting = New System.Windows.Forms.Label()
        Me.Label_Exporting_Notepad = New System.Windows.Forms.Label()
        Me.Button_Generate_Report = New System.Windows.Forms.Button()
        Me.Button_Generate_Records = New System.Windows.Forms.Button()
        Me.GroupBox_Select_Manually = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.DateTimePicker_To = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker_From = New System.Windows.Forms.DateTimePicker()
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
        Me.DataGridView_Report = New System.Windows.Forms.DataGridView()
        Me.Label_Connecting = New System.Windows.Forms.Label()
        Me.Label_help = New System.Windows.Forms.Label()
        Me.Label_Search = New System.Windows.Forms.Label()
        Me.Button_Clear = New System.Windows.Forms.Button()
        Me.Button_Search = New System.Windows.Forms.Button()
        CType(Me.DataGridViewReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_Collection_Status.SuspendLayout()
        Me.GroupBox_Transaction.SuspendLayout()
        Me.GroupBox_Summary.SuspendLayout()
        Me.GroupBox_Select_Manually.SuspendLayout()
        Me.GroupBox_Date_Range_Filter.SuspendLayout()
        CType(Me.DataGridView_Report, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridViewReports
        '
        Me.DataGridViewReports.AllowUserToAddRows = False
        Me.DataGridViewReports.AllowUserToDeleteRows = False
        Me.DataGridViewReports.AllowUserToResizeColumns = False
        Me.DataGridViewReports.AllowUserToResizeRows = False
        Me.DataGridViewReports.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridViewReports.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewReports.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridViewReports.Location = New System.Drawing.Point(13, 440)
        Me.DataGridViewReports.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridViewReports.MultiSelect = False
        Me.DataGridViewReports.Name = "DataGridViewReports"
        Me.DataGridViewReports.RowHeadersVisible = False
        Me.DataGridViewReports.RowHeadersWidth = 50
        Me.DataGridViewReports.Size = New System.Drawing.Size(1390, 345)
        Me.DataGridViewReports.TabIndex = 48
        Me.DataGridViewReports.Visible = False
        '
        'TextBox_Total_Unpaid
        '
        Me.TextBox_Total_Unpaid.Location = New System.Drawing.Point(331, 288)
        Me.TextBox_Total_Unpaid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Total_Unpaid.Name = "TextBox_Total_Unpaid"
        Me.TextBox_Total_Unpaid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Total_Unpaid.TabIndex = 56
        Me.TextBox_Total_Unpaid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Total_Paid
        '
        Me.TextBox_Total_Paid.Location = New System.Drawing.Point(189, 288)
        Me.TextBox_Total_Paid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Total_Paid.Name = "TextBox_Total_Paid"
        Me.TextBox_Total_Paid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Total_Paid.TabIndex = 58
        Me.TextBox_Total_Paid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label_Total_Paid
        '
        Me.Label_Total_Paid.AutoSize = True
        Me.Label_Total_Paid.Location = New System.Drawing.Point(141, 295)
        Me.Label_Total_Paid.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Total_Paid.Name = "Label_Total_Paid"
        Me.Label_Total_Paid.Size = New System.Drawing.Size(41, 16)
        Me.Label_Total_Paid.TabIndex = 57
        Me.Label_Total_Paid.Text = "Total:"
        '
        'Label_Water
        '
        Me.Label_Water.AutoSize = True
        Me.Label_Water.Location = New System.Drawing.Point(136, 69)
        Me.Label_Water.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Water.Name = "Label_Water"
        Me.Label_Water.Size = New System.Drawing.Size(46, 16)
        Me.Label_Water.TabIndex = 59
        Me.Label_Water.Text = "Water:"
        '
        'Label_Membership
        '
        Me.Label_Membership.AutoSize = True
        Me.Label_Membership.Location = New System.Drawing.Point(71, 150)
        Me.Label_Membership.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Membership.Name = "Label_Membership"
        Me.Label_Membership.Size = New System.Drawing.Size(112, 16)
        Me.Label_Membership.TabIndex = 60
        Me.Label_Membership.Text = "Membership Fee:"
        '
        'Label_New_Tenant
        '
        Me.Label_New_Tenant.AutoSize = True
        Me.Label_New_Tenant.Location = New System.Drawing.Point(67, 177)
        Me.Label_New_Tenant.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_New_Tenant.Name = "Label_New_Tenant"
        Me.Label_New_Tenant.Size = New System.Drawing.Size(109, 16)
        Me.Label_New_Tenant.TabIndex = 61
        Me.Label_New_Tenant.Text = "New Tenant Fee:"
        '
        'Label_Water_Connection
        '
        Me.Label_Water_Connection.AutoSize = True
        Me.Label_Water_Connection.Location = New System.Drawing.Point(31, 204)
        Me.Label_Water_Connection.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Water_Connection.Name = "Label_Water_Connection"
        Me.Label_Water_Connection.Size = New System.Drawing.Size(143, 16)
        Me.Label_Water_Connection.TabIndex = 62
        Me.Label_Water_Connection.Text = "Water Connection Fee:"
        '
        'Label_Monthly
        '
        Me.Label_Monthly.AutoSize = True
        Me.Label_Monthly.Location = New System.Drawing.Point(88, 43)
        Me.Label_Monthly.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Monthly.Name = "Label_Monthly"
        Me.Label_Monthly.Size = New System.Drawing.Size(91, 16)
        Me.Label_Monthly.TabIndex = 63
        Me.Label_Monthly.Text = "Monthly Dues:"
        '
        'Label_Parking
        '
        Me.Label_Parking.AutoSize = True
        Me.Label_Parking.Location = New System.Drawing.Point(99, 123)
        Me.Label_Parking.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Parking.Name = "Label_Parking"
        Me.Label_Parking.Size = New System.Drawing.Size(83, 16)
        Me.Label_Parking.TabIndex = 64
        Me.Label_Parking.Text = "Parking Fee:"
        '
        'Label_Others
        '
        Me.Label_Others.AutoSize = True
        Me.Label_Others.Location = New System.Drawing.Point(132, 258)
        Me.Label_Others.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Others.Name = "Label_Others"
        Me.Label_Others.Size = New System.Drawing.Size(49, 16)
        Me.Label_Others.TabIndex = 65
        Me.Label_Others.Text = "Others:"
        '
        'TextBox_Monthly_Dues_Paid
        '
        Me.TextBox_Monthly_Dues_Paid.Location = New System.Drawing.Point(189, 33)
        Me.TextBox_Monthly_Dues_Paid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Monthly_Dues_Paid.Name = "TextBox_Monthly_Dues_Paid"
        Me.TextBox_Monthly_Dues_Paid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Monthly_Dues_Paid.TabIndex = 66
        Me.TextBox_Monthly_Dues_Paid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Monthly_Dues_Unpaid
        '
        Me.TextBox_Monthly_Dues_Unpaid.Location = New System.Drawing.Point(331, 33)
        Me.TextBox_Monthly_Dues_Unpaid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Monthly_Dues_Unpaid.Name = "TextBox_Monthly_Dues_Unpaid"
        Me.TextBox_Monthly_Dues_Unpaid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Monthly_Dues_Unpaid.TabIndex = 67
        Me.TextBox_Monthly_Dues_Unpaid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Water_Unpaid
        '
        Me.TextBox_Water_Unpaid.Location = New System.Drawing.Point(331, 60)
        Me.TextBox_Water_Unpaid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Water_Unpaid.Name = "TextBox_Water_Unpaid"
        Me.TextBox_Water_Unpaid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Water_Unpaid.TabIndex = 69
        Me.TextBox_Water_Unpaid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Water_Paid
        '
        Me.TextBox_Water_Paid.Location = New System.Drawing.Point(189, 60)
        Me.TextBox_Water_Paid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Water_Paid.Name = "TextBox_Water_Paid"
        Me.TextBox_Water_Paid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Water_Paid.TabIndex = 68
        Me.TextBox_Water_Paid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Parking_Fee_Unpaid
        '
        Me.TextBox_Parking_Fee_Unpaid.Location = New System.Drawing.Point(331, 114)
        Me.TextBox_Parking_Fee_Unpaid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Parking_Fee_Unpaid.Name = "TextBox_Parking_Fee_Unpaid"
        Me.TextBox_Parking_Fee_Unpaid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Parking_Fee_Unpaid.TabIndex = 71
        Me.TextBox_Parking_Fee_Unpaid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Parking_Fee_Paid
        '
        Me.TextBox_Parking_Fee_Paid.Location = New System.Drawing.Point(189, 114)
        Me.TextBox_Parking_Fee_Paid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Parking_Fee_Paid.Name = "TextBox_Parking_Fee_Paid"
        Me.TextBox_Parking_Fee_Paid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Parking_Fee_Paid.TabIndex = 70
        Me.TextBox_Parking_Fee_Paid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Membership_Fee_Unpaid
        '
        Me.TextBox_Membership_Fee_Unpaid.Location = New System.Drawing.Point(331, 142)
        Me.TextBox_Membership_Fee_Unpaid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Membership_Fee_Unpaid.Name = "TextBox_Membership_Fee_Unpaid"
        Me.TextBox_Membership_Fee_Unpaid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Membership_Fee_Unpaid.TabIndex = 73
        Me.TextBox_Membership_Fee_Unpaid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Membership_Fee_Paid
        '
        Me.TextBox_Membership_Fee_Paid.Location = New System.Drawing.Point(189, 142)
        Me.TextBox_Membership_Fee_Paid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Membership_Fee_Paid.Name = "TextBox_Membership_Fee_Paid"
        Me.TextBox_Membership_Fee_Paid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Membership_Fee_Paid.TabIndex = 72
        Me.TextBox_Membership_Fee_Paid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_New_Tenant_Fee_Unpaid
        '
        Me.TextBox_New_Tenant_Fee_Unpaid.Location = New System.Drawing.Point(331, 169)
        Me.TextBox_New_Tenant_Fee_Unpaid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_New_Tenant_Fee_Unpaid.Name = "TextBox_New_Tenant_Fee_Unpaid"
        Me.TextBox_New_Tenant_Fee_Unpaid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_New_Tenant_Fee_Unpaid.TabIndex = 75
        Me.TextBox_New_Tenant_Fee_Unpaid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_New_Tenant_Fee_Paid
        '
        Me.TextBox_New_Tenant_Fee_Paid.Location = New System.Drawing.Point(189, 169)
        Me.TextBox_New_Tenant_Fee_Paid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_New_Tenant_Fee_Paid.Name = "TextBox_New_Tenant_Fee_Paid"
        Me.TextBox_New_Tenant_Fee_Paid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_New_Tenant_Fee_Paid.TabIndex = 74
        Me.TextBox_New_Tenant_Fee_Paid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Water_Connection_Fee_Unpaid
        '
        Me.TextBox_Water_Connection_Fee_Unpaid.Location = New System.Drawing.Point(331, 196)
        Me.TextBox_Water_Connection_Fee_Unpaid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Water_Connection_Fee_Unpaid.Name = "TextBox_Water_Connection_Fee_Unpaid"
        Me.TextBox_Water_Connection_Fee_Unpaid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Water_Connection_Fee_Unpaid.TabIndex = 77
        Me.TextBox_Water_Connection_Fee_Unpaid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Water_Connection_Fee_Paid
        '
        Me.TextBox_Water_Connection_Fee_Paid.Location = New System.Drawing.Point(189, 196)
        Me.TextBox_Water_Connection_Fee_Paid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Water_Connection_Fee_Paid.Name = "TextBox_Water_Connection_Fee_Paid"
        Me.TextBox_Water_Connection_Fee_Paid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Water_Connection_Fee_Paid.TabIndex = 76
        Me.TextBox_Water_Connection_Fee_Paid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Others_Unpaid
        '
        Me.TextBox_Others_Unpaid.Location = New System.Drawing.Point(331, 250)
        Me.TextBox_Others_Unpaid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Others_Unpaid.Name = "TextBox_Others_Unpaid"
        Me.TextBox_Others_Unpaid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Others_Unpaid.TabIndex = 79
        Me.TextBox_Others_Unpaid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Others_Paid
        '
        Me.TextBox_Others_Paid.Location = New System.Drawing.Point(189, 250)
        Me.TextBox_Others_Paid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Others_Paid.Name = "TextBox_Others_Paid"
        Me.TextBox_Others_Paid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Others_Paid.TabIndex = 78
        Me.TextBox_Others_Paid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label_Paid
        '
        Me.Label_Paid.AutoSize = True
        Me.Label_Paid.Location = New System.Drawing.Point(224, 15)
        Me.Label_Paid.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Paid.Name = "Label_Paid"
        Me.Label_Paid.Size = New System.Drawing.Size(64, 16)
        Me.Label_Paid.TabIndex = 80
        Me.Label_Paid.Text = "Collected"
        '
        'Label_Unpaid
        '
        Me.Label_Unpaid.AutoSize = True
        Me.Label_Unpaid.Location = New System.Drawing.Point(341, 15)
        Me.Label_Unpaid.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Unpaid.Name = "Label_Unpaid"
        Me.Label_Unpaid.Size = New System.Drawing.Size(111, 16)
        Me.Label_Unpaid.TabIndex = 81
        Me.Label_Unpaid.Text = "Not Yet Collected"
        '
        'GroupBox_Collection_Status
        '
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_Electricity_Connection_Fee_Unpaid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_Electricity_Connection_Fee_Paid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.Label_Electricity_Connection)
        Me.GroupBox_Collection_Status.Controls.Add(Me.Label_Electricity)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_Electricity_Unpaid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_Electricity_Paid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_Membership_Fee_Paid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.Label_Unpaid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.Label_Paid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_Total_Unpaid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_Others_Unpaid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.Label_Total_Paid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_Others_Paid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_Total_Paid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_Water_Connection_Fee_Unpaid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.Label_Water)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_Water_Connection_Fee_Paid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.Label_Membership)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_New_Tenant_Fee_Unpaid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.Label_New_Tenant)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_New_Tenant_Fee_Paid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.Label_Water_Connection)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_Membership_Fee_Unpaid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.Label_Monthly)
        Me.GroupBox_Collection_Status.Controls.Add(Me.Label_Parking)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_Parking_Fee_Unpaid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.Label_Others)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_Parking_Fee_Paid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_Monthly_Dues_Paid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_Water_Unpaid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_Monthly_Dues_Unpaid)
        Me.GroupBox_Collection_Status.Controls.Add(Me.TextBox_Water_Paid)
        Me.GroupBox_Collection_Status.ForeColor = System.Drawing.Color.DarkBlue
        Me.GroupBox_Collection_Status.Location = New System.Drawing.Point(503, 10)
        Me.GroupBox_Collection_Status.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Collection_Status.Name = "GroupBox_Collection_Status"
        Me.GroupBox_Collection_Status.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Collection_Status.Size = New System.Drawing.Size(476, 326)
        Me.GroupBox_Collection_Status.TabIndex = 82
        Me.GroupBox_Collection_Status.TabStop = False
        Me.GroupBox_Collection_Status.Text = "Collection Status:"
        Me.GroupBox_Collection_Status.Visible = False
        '
        'TextBox_Electricity_Connection_Fee_Unpaid
        '
        Me.TextBox_Electricity_Connection_Fee_Unpaid.Location = New System.Drawing.Point(331, 223)
        Me.TextBox_Electricity_Connection_Fee_Unpaid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Electricity_Connection_Fee_Unpaid.Name = "TextBox_Electricity_Connection_Fee_Unpaid"
        Me.TextBox_Electricity_Connection_Fee_Unpaid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Electricity_Connection_Fee_Unpaid.TabIndex = 87
        Me.TextBox_Electricity_Connection_Fee_Unpaid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Electricity_Connection_Fee_Paid
        '
        Me.TextBox_Electricity_Connection_Fee_Paid.Location = New System.Drawing.Point(189, 223)
        Me.TextBox_Electricity_Connection_Fee_Paid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Electricity_Connection_Fee_Paid.Name = "TextBox_Electricity_Connection_Fee_Paid"
        Me.TextBox_Electricity_Connection_Fee_Paid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Electricity_Connection_Fee_Paid.TabIndex = 86
        Me.TextBox_Electricity_Connection_Fee_Paid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label_Electricity_Connection
        '
        Me.Label_Electricity_Connection.AutoSize = True
        Me.Label_Electricity_Connection.Location = New System.Drawing.Point(8, 231)
        Me.Label_Electricity_Connection.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Electricity_Connection.Name = "Label_Electricity_Connection"
        Me.Label_Electricity_Connection.Size = New System.Drawing.Size(164, 16)
        Me.Label_Electricity_Connection.TabIndex = 85
        Me.Label_Electricity_Connection.Text = "Electricity Connection Fee:"
        '
        'Label_Electricity
        '
        Me.Label_Electricity.AutoSize = True
        Me.Label_Electricity.Location = New System.Drawing.Point(113, 96)
        Me.Label_Electricity.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Electricity.Name = "Label_Electricity"
        Me.Label_Electricity.Size = New System.Drawing.Size(67, 16)
        Me.Label_Electricity.TabIndex = 82
        Me.Label_Electricity.Text = "Electricity:"
        '
        'TextBox_Electricity_Unpaid
        '
        Me.TextBox_Electricity_Unpaid.Location = New System.Drawing.Point(331, 87)
        Me.TextBox_Electricity_Unpaid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Electricity_Unpaid.Name = "TextBox_Electricity_Unpaid"
        Me.TextBox_Electricity_Unpaid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Electricity_Unpaid.TabIndex = 84
        Me.TextBox_Electricity_Unpaid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Electricity_Paid
        '
        Me.TextBox_Electricity_Paid.Location = New System.Drawing.Point(189, 87)
        Me.TextBox_Electricity_Paid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Electricity_Paid.Name = "TextBox_Electricity_Paid"
        Me.TextBox_Electricity_Paid.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Electricity_Paid.TabIndex = 83
        Me.TextBox_Electricity_Paid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox_Transaction
        '
        Me.GroupBox_Transaction.BackColor = System.Drawing.SystemColors.Info
        Me.GroupBox_Transaction.Controls.Add(Me.Label_Leftclick)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_AN)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_UN)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_FN)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_LN)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_TDU)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_TDP)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_PR)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_R)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_FMY)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_P)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_A)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_BS)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_TT)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_TRN)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_TD)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_Account_Number)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_Unit_Number)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_First_Name)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_Last_Name)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_Transaction_Date_Used)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_Transaction_Date_Paid)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_Payment_Reference)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_Remarks)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_For_Month_Year)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_Particulars)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_Amount)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_Bill_Status)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_Transaction_Type)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_Transaction_Reference_Number)
        Me.GroupBox_Transaction.Controls.Add(Me.Label_Transaction_Date)
        Me.GroupBox_Transaction.Location = New System.Drawing.Point(480, 7)
        Me.GroupBox_Transaction.Name = "GroupBox_Transaction"
        Me.GroupBox_Transaction.Size = New System.Drawing.Size(915, 322)
        Me.GroupBox_Transaction.TabIndex = 88
        Me.GroupBox_Transaction.TabStop = False
        Me.GroupBox_Transaction.Text = "Details:"
        Me.GroupBox_Transaction.Visible = False
        '
        'Label_Leftclick
        '
        Me.Label_Leftclick.AutoSize = True
        Me.Label_Leftclick.BackColor = System.Drawing.Color.Azure
        Me.Label_Leftclick.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Leftclick.Location = New System.Drawing.Point(493, 111)
        Me.Label_Leftclick.Name = "Label_Leftclick"
        Me.Label_Leftclick.Size = New System.Drawing.Size(200, 85)
        Me.Label_Leftclick.TabIndex = 30
        Me.Label_Leftclick.Text = "Left-click anywhere in a row" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "of the data-grid-view below" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in order to display the details" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "of the transacti" & _
    "on that you are" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "interested to see."
        '
        'Label_AN
        '
        Me.Label_AN.AutoSize = True
        Me.Label_AN.Location = New System.Drawing.Point(258, 300)
        Me.Label_AN.Name = "Label_AN"
        Me.Label_AN.Size = New System.Drawing.Size(106, 16)
        Me.Label_AN.TabIndex = 29
        Me.Label_AN.Text = "Account Number"
        '
        'Label_UN
        '
        Me.Label_UN.AutoSize = True
        Me.Label_UN.Location = New System.Drawing.Point(258, 279)
        Me.Label_UN.Name = "Label_UN"
        Me.Label_UN.Size = New System.Drawing.Size(81, 16)
        Me.Label_UN.TabIndex = 28
        Me.Label_UN.Text = "Unit Number"
        '
        'Label_FN
        '
        Me.Label_FN.AutoSize = True
        Me.Label_FN.Location = New System.Drawing.Point(259, 259)
        Me.Label_FN.Name = "Label_FN"
        Me.Label_FN.Size = New System.Drawing.Size(72, 16)
        Me.Label_FN.TabIndex = 27
        Me.Label_FN.Text = "First Name"
        '
        'Label_LN
        '
        Me.Label_LN.AutoSize = True
        Me.Label_LN.Location = New System.Drawing.Point(259, 238)
        Me.Label_LN.Name = "Label_LN"
        Me.Label_LN.Size = New System.Drawing.Size(72, 16)
        Me.Label_LN.TabIndex = 26
        Me.Label_LN.Text = "Last Name"
        '
        'Label_TDU
        '
        Me.Label_TDU.AutoSize = True
        Me.Label_TDU.Location = New System.Drawing.Point(258, 216)
        Me.Label_TDU.Name = "Label_TDU"
        Me.Label_TDU.Size = New System.Drawing.Size(146, 16)
        Me.Label_TDU.TabIndex = 25
        Me.Label_TDU.Text = "Transaction Date Used"
        '
        'Label_TDP
        '
        Me.Label_TDP.AutoSize = True
        Me.Label_TDP.Location = New System.Drawing.Point(258, 193)
        Me.Label_TDP.Name = "Label_TDP"
        Me.Label_TDP.Size = New System.Drawing.Size(141, 16)
        Me.Label_TDP.TabIndex = 24
        Me.Label_TDP.Text = "Transaction Date Paid"
        '
        'Label_PR
        '
        Me.Label_PR.AutoSize = True
        Me.Label_PR.Location = New System.Drawing.Point(259, 172)
        Me.Label_PR.Name = "Label_PR"
        Me.Label_PR.Size = New System.Drawing.Size(126, 16)
        Me.Label_PR.TabIndex = 23
        Me.Label_PR.Text = "Payment Reference"
        '
        'Label_R
        '
        Me.Label_R.AutoSize = True
        Me.Label_R.Location = New System.Drawing.Point(260, 152)
        Me.Label_R.Name = "Label_R"
        Me.Label_R.Size = New System.Drawing.Size(62, 16)
        Me.Label_R.TabIndex = 22
        Me.Label_R.Text = "Remarks"
        '
        'Label_FMY
        '
        Me.Label_FMY.AutoSize = True
        Me.Label_FMY.Location = New System.Drawing.Point(261, 130)
        Me.Label_FMY.Name = "Label_FMY"
        Me.Label_FMY.Size = New System.Drawing.Size(98, 16)
        Me.Label_FMY.TabIndex = 21
        Me.Label_FMY.Text = "For Month Year"
        '
        'Label_P
        '
        Me.Label_P.AutoSize = True
        Me.Label_P.Location = New System.Drawing.Point(261, 110)
        Me.Label_P.Name = "Label_P"
        Me.Label_P.Size = New System.Drawing.Size(70, 16)
        Me.Label_P.TabIndex = 20
        Me.Label_P.Text = "Particulars"
        '
        'Label_A
        '
        Me.Label_A.AutoSize = True
        Me.Label_A.Location = New System.Drawing.Point(262, 91)
        Me.Label_A.Name = "Label_A"
        Me.Label_A.Size = New System.Drawing.Size(52, 16)
        Me.Label_A.TabIndex = 19
        Me.Label_A.Text = "Amount"
        '
        'Label_BS
        '
        Me.Label_BS.AutoSize = True
        Me.Label_BS.Location = New System.Drawing.Point(262, 71)
        Me.Label_BS.Name = "Label_BS"
        Me.Label_BS.Size = New System.Drawing.Size(65, 16)
        Me.Label_BS.TabIndex = 18
        Me.Label_BS.Text = "Bill Status"
        '
        'Label_TT
        '
        Me.Label_TT.AutoSize = True
        Me.Label_TT.Location = New System.Drawing.Point(261, 52)
        Me.Label_TT.Name = "Label_TT"
        Me.Label_TT.Size = New System.Drawing.Size(113, 16)
        Me.Label_TT.TabIndex = 17
        Me.Label_TT.Text = "Transaction Type"
        '
        'Label_TRN
        '
        Me.Label_TRN.AutoSize = True
        Me.Label_TRN.Location = New System.Drawing.Point(261, 32)
        Me.Label_TRN.Name = "Label_TRN"
        Me.Label_TRN.Size = New System.Drawing.Size(195, 16)
        Me.Label_TRN.TabIndex = 16
        Me.Label_TRN.Text = "Transaction Reference Number"
        '
        'Label_TD
        '
        Me.Label_TD.AutoSize = True
        Me.Label_TD.Location = New System.Drawing.Point(261, 12)
        Me.Label_TD.Name = "Label_TD"
        Me.Label_TD.Size = New System.Drawing.Size(110, 16)
        Me.Label_TD.TabIndex = 15
        Me.Label_TD.Text = "Transaction Date"
        '
        'Label_Account_Number
        '
        Me.Label_Account_Number.AutoSize = True
        Me.Label_Account_Number.Location = New System.Drawing.Point(136, 300)
        Me.Label_Account_Number.Name = "Label_Account_Number"
        Me.Label_Account_Number.Size = New System.Drawing.Size(109, 16)
        Me.Label_Account_Number.TabIndex = 14
        Me.Label_Account_Number.Text = "Account Number:"
        '
        'Label_Unit_Number
        '
        Me.Label_Unit_Number.AutoSize = True
        Me.Label_Unit_Number.Location = New System.Drawing.Point(160, 279)
        Me.Label_Unit_Number.Name = "Label_Unit_Number"
        Me.Label_Unit_Number.Size = New System.Drawing.Size(84, 16)
        Me.Label_Unit_Number.TabIndex = 13
        Me.Label_Unit_Number.Text = "Unit Number:"
        '
        'Label_First_Name
        '
        Me.Label_First_Name.AutoSize = True
        Me.Label_First_Name.Location = New System.Drawing.Point(170, 259)
        Me.Label_First_Name.Name = "Label_First_Name"
        Me.Label_First_Name.Size = New System.Drawing.Size(75, 16)
        Me.Label_First_Name.TabIndex = 12
        Me.Label_First_Name.Text = "First Name:"
        '
        'Label_Last_Name
        '
        Me.Label_Last_Name.AutoSize = True
        Me.Label_Last_Name.Location = New System.Drawing.Point(170, 238)
        Me.Label_Last_Name.Name = "Label_Last_Name"
        Me.Label_Last_Name.Size = New System.Drawing.Size(75, 16)
        Me.Label_Last_Name.TabIndex = 11
        Me.Label_Last_Name.Text = "Last Name:"
        '
        'Label_Transaction_Date_Used
        '
        Me.Label_Transaction_Date_Used.AutoSize = True
        Me.Label_Transaction_Date_Used.Location = New System.Drawing.Point(97, 216)
        Me.Label_Transaction_Date_Used.Name = "Label_Transaction_Date_Used"
        Me.Label_Transaction_Date_Used.Size = New System.Drawing.Size(149, 16)
        Me.Label_Transaction_Date_Used.TabIndex = 10
        Me.Label_Transaction_Date_Used.Text = "Transaction Date Used:"
        '
        'Label_Transaction_Date_Paid
        '
        Me.Label_Transaction_Date_Paid.AutoSize = True
        Me.Label_Transaction_Date_Paid.Location = New System.Drawing.Point(101, 193)
        Me.Label_Transaction_Date_Paid.Name = "Label_Transaction_Date_Paid"
        Me.Label_Transaction_Date_Paid.Size = New System.Drawing.Size(144, 16)
        Me.Label_Transaction_Date_Paid.TabIndex = 9
        Me.Label_Transaction_Date_Paid.Text = "Transaction Date Paid:"
        '
        'Label_Payment_Reference
        '
        Me.Label_Payment_Reference.AutoSize = True
        Me.Label_Payment_Reference.Location = New System.Drawing.Point(117, 172)
        Me.Label_Payment_Reference.Name = "Label_Payment_Reference"
        Me.Label_Payment_Reference.Size = New System.Drawing.Size(129, 16)
        Me.Label_Payment_Reference.TabIndex = 8
        Me.Label_Payment_Reference.Text = "Payment Reference:"
        '
        'Label_Remarks
        '
        Me.Label_Remarks.AutoSize = True
        Me.Label_Remarks.Location = New System.Drawing.Point(181, 152)
        Me.Label_Remarks.Name = "Label_Remarks"
        Me.Label_Remarks.Size = New System.Drawing.Size(65, 16)
        Me.Label_Remarks.TabIndex = 7
        Me.Label_Remarks.Text = "Remarks:"
        '
        'Label_For_Month_Year
        '
        Me.Label_For_Month_Year.AutoSize = True
        Me.Label_For_Month_Year.Location = New System.Drawing.Point(147, 130)
        Me.Label_For_Month_Year.Name = "Label_For_Month_Year"
        Me.Label_For_Month_Year.Size = New System.Drawing.Size(101, 16)
        Me.Label_For_Month_Year.TabIndex = 6
        Me.Label_For_Month_Year.Text = "For Month Year:"
        '
        'Label_Particulars
        '
        Me.Label_Particulars.AutoSize = True
        Me.Label_Particulars.Location = New System.Drawing.Point(175, 110)
        Me.Label_Particulars.Name = "Label_Particulars"
        Me.Label_Particulars.Size = New System.Drawing.Size(73, 16)
        Me.Label_Particulars.TabIndex = 5
        Me.Label_Particulars.Text = "Particulars:"
        '
        'Label_Amount
        '
        Me.Label_Amount.AutoSize = True
        Me.Label_Amount.Location = New System.Drawing.Point(193, 91)
        Me.Label_Amount.Name = "Label_Amount"
        Me.Label_Amount.Size = New System.Drawing.Size(55, 16)
        Me.Label_Amount.TabIndex = 4
        Me.Label_Amount.Text = "Amount:"
        '
        'Label_Bill_Status
        '
        Me.Label_Bill_Status.AutoSize = True
        Me.Label_Bill_Status.Location = New System.Drawing.Point(180, 71)
        Me.Label_Bill_Status.Name = "Label_Bill_Status"
        Me.Label_Bill_Status.Size = New System.Drawing.Size(68, 16)
        Me.Label_Bill_Status.TabIndex = 3
        Me.Label_Bill_Status.Text = "Bill Status:"
        '
        'Label_Transaction_Type
        '
        Me.Label_Transaction_Type.AutoSize = True
        Me.Label_Transaction_Type.Location = New System.Drawing.Point(132, 52)
        Me.Label_Transaction_Type.Name = "Label_Transaction_Type"
        Me.Label_Transaction_Type.Size = New System.Drawing.Size(116, 16)
        Me.Label_Transaction_Type.TabIndex = 2
        Me.Label_Transaction_Type.Text = "Transaction Type:"
        '
        'Label_Transaction_Reference_Number
        '
        Me.Label_Transaction_Reference_Number.AutoSize = True
        Me.Label_Transaction_Reference_Number.Location = New System.Drawing.Point(50, 32)
        Me.Label_Transaction_Reference_Number.Name = "Label_Transaction_Reference_Number"
        Me.Label_Transaction_Reference_Number.Size = New System.Drawing.Size(198, 16)
        Me.Label_Transaction_Reference_Number.TabIndex = 1
        Me.Label_Transaction_Reference_Number.Text = "Transaction Reference Number:"
        '
        'Label_Transaction_Date
        '
        Me.Label_Transaction_Date.AutoSize = True
        Me.Label_Transaction_Date.Location = New System.Drawing.Point(136, 12)
        Me.Label_Transaction_Date.Name = "Label_Transaction_Date"
        Me.Label_Transaction_Date.Size = New System.Drawing.Size(113, 16)
        Me.Label_Transaction_Date.TabIndex = 0
        Me.Label_Transaction_Date.Text = "Transaction Date:"
        '
        'GroupBox_Summary
        '
        Me.GroupBox_Summary.Controls.Add(Me.TextBox_OMI_Unused)
        Me.GroupBox_Summary.Controls.Add(Me.Label14)
        Me.GroupBox_Summary.Controls.Add(Me.TextBox_Total_Discount_Given)
        Me.GroupBox_Summary.Controls.Add(Me.Label13)
        Me.GroupBox_Summary.Controls.Add(Me.Label12)
        Me.GroupBox_Summary.Controls.Add(Me.TextBox_Advance_Payment_Unused)
        Me.GroupBox_Summary.Controls.Add(Me.TextBox_Total_Not_Yet_Collected)
        Me.GroupBox_Summary.Controls.Add(Me.Label11)
        Me.GroupBox_Summary.Controls.Add(Me.Label6)
        Me.GroupBox_Summary.Controls.Add(Me.TextBox_Advance_Payment_Used)
        Me.GroupBox_Summary.Controls.Add(Me.TextBox_OMI_Used)
        Me.GroupBox_Summary.Controls.Add(Me.Label5)
        Me.GroupBox_Summary.Controls.Add(Me.TextBox_Total_Balance)
        Me.GroupBox_Summary.Controls.Add(Me.TextBox_Total_Expenses)
        Me.GroupBox_Summary.Controls.Add(Me.TextBox_Total_Other_Income)
        Me.GroupBox_Summary.Controls.Add(Me.TextBox_Total_Collected)
        Me.GroupBox_Summary.Controls.Add(Me.Label4)
        Me.GroupBox_Summary.Controls.Add(Me.Label3)
        Me.GroupBox_Summary.Controls.Add(Me.Label2)
        Me.GroupBox_Summary.Controls.Add(Me.Label1)
        Me.GroupBox_Summary.ForeColor = System.Drawing.Color.DarkBlue
        Me.GroupBox_Summary.Location = New System.Drawing.Point(987, 10)
        Me.GroupBox_Summary.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Summary.Name = "GroupBox_Summary"
        Me.GroupBox_Summary.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Summary.Size = New System.Drawing.Size(415, 326)
        Me.GroupBox_Summary.TabIndex = 83
        Me.GroupBox_Summary.TabStop = False
        Me.GroupBox_Summary.Text = "Summary:"
        Me.GroupBox_Summary.Visible = False
        '
        'TextBox_OMI_Unused
        '
        Me.TextBox_OMI_Unused.Location = New System.Drawing.Point(251, 97)
        Me.TextBox_OMI_Unused.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_OMI_Unused.Name = "TextBox_OMI_Unused"
        Me.TextBox_OMI_Unused.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_OMI_Unused.TabIndex = 19
        Me.TextBox_OMI_Unused.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(30, 102)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(198, 16)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Total Officer's Incentive Unused:"
        '
        'TextBox_Total_Discount_Given
        '
        Me.TextBox_Total_Discount_Given.Location = New System.Drawing.Point(250, 176)
        Me.TextBox_Total_Discount_Given.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Total_Discount_Given.Name = "TextBox_Total_Discount_Given"
        Me.TextBox_Total_Discount_Given.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Total_Discount_Given.TabIndex = 17
        Me.TextBox_Total_Discount_Given.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(100, 181)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(134, 16)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "Total Discount Given:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(30, 156)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(204, 16)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "Total Advance Payment Unused:"
        '
        'TextBox_Advance_Payment_Unused
        '
        Me.TextBox_Advance_Payment_Unused.Location = New System.Drawing.Point(251, 150)
        Me.TextBox_Advance_Payment_Unused.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Advance_Payment_Unused.Name = "TextBox_Advance_Payment_Unused"
        Me.TextBox_Advance_Payment_Unused.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Advance_Payment_Unused.TabIndex = 14
        Me.TextBox_Advance_Payment_Unused.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Total_Not_Yet_Collected
        '
        Me.TextBox_Total_Not_Yet_Collected.Location = New System.Drawing.Point(251, 43)
        Me.TextBox_Total_Not_Yet_Collected.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Total_Not_Yet_Collected.Name = "TextBox_Total_Not_Yet_Collected"
        Me.TextBox_Total_Not_Yet_Collected.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Total_Not_Yet_Collected.TabIndex = 13
        Me.TextBox_Total_Not_Yet_Collected.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(119, 49)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(116, 16)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "Total Unpaid Bills:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(44, 130)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(190, 16)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Total Advance Payment Used:"
        '
        'TextBox_Advance_Payment_Used
        '
        Me.TextBox_Advance_Payment_Used.Location = New System.Drawing.Point(250, 124)
        Me.TextBox_Advance_Payment_Used.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Advance_Payment_Used.Name = "TextBox_Advance_Payment_Used"
        Me.TextBox_Advance_Payment_Used.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Advance_Payment_Used.TabIndex = 10
        Me.TextBox_Advance_Payment_Used.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_OMI_Used
        '
        Me.TextBox_OMI_Used.Location = New System.Drawing.Point(251, 69)
        Me.TextBox_OMI_Used.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_OMI_Used.Name = "TextBox_OMI_Used"
        Me.TextBox_OMI_Used.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_OMI_Used.TabIndex = 9
        Me.TextBox_OMI_Used.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(44, 74)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(184, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Total Officer's Incentive Used:"
        '
        'TextBox_Total_Balance
        '
        Me.TextBox_Total_Balance.Location = New System.Drawing.Point(252, 292)
        Me.TextBox_Total_Balance.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Total_Balance.Name = "TextBox_Total_Balance"
        Me.TextBox_Total_Balance.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Total_Balance.TabIndex = 7
        Me.TextBox_Total_Balance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Total_Expenses
        '
        Me.TextBox_Total_Expenses.Location = New System.Drawing.Point(251, 228)
        Me.TextBox_Total_Expenses.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Total_Expenses.Name = "TextBox_Total_Expenses"
        Me.TextBox_Total_Expenses.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Total_Expenses.TabIndex = 6
        Me.TextBox_Total_Expenses.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Total_Other_Income
        '
        Me.TextBox_Total_Other_Income.Location = New System.Drawing.Point(251, 202)
        Me.TextBox_Total_Other_Income.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Total_Other_Income.Name = "TextBox_Total_Other_Income"
        Me.TextBox_Total_Other_Income.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Total_Other_Income.TabIndex = 5
        Me.TextBox_Total_Other_Income.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Total_Collected
        '
        Me.TextBox_Total_Collected.Location = New System.Drawing.Point(251, 17)
        Me.TextBox_Total_Collected.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Total_Collected.Name = "TextBox_Total_Collected"
        Me.TextBox_Total_Collected.Size = New System.Drawing.Size(132, 22)
        Me.TextBox_Total_Collected.TabIndex = 4
        Me.TextBox_Total_Collected.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(69, 298)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(168, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Total Outstanding Balance:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(132, 234)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Total Expenses:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(112, 207)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(123, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Total Other Income:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(136, 23)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Total Paid Bills:"
        '
        'TextBoxSearch
        '
        Me.TextBoxSearch.Location = New System.Drawing.Point(13, 391)
        Me.TextBoxSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxSearch.Name = "TextBoxSearch"
        Me.TextBoxSearch.Size = New System.Drawing.Size(321, 22)
        Me.TextBoxSearch.TabIndex = 84
        Me.TextBoxSearch.Visible = False
        '
        'TextBox_Log
        '
        Me.TextBox_Log.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox_Log.Location = New System.Drawing.Point(15, 384)
        Me.TextBox_Log.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Log.Multiline = True
        Me.TextBox_Log.Name = "TextBox_Log"
        Me.TextBox_Log.ReadOnly = True
        Me.TextBox_Log.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Log.Size = New System.Drawing.Size(1389, 419)
        Me.TextBox_Log.TabIndex = 88
        Me.TextBox_Log.Visible = False
        Me.TextBox_Log.WordWrap = False
        '
        'Button_Notepad_Financial
        '
        Me.Button_Notepad_Financial.Location = New System.Drawing.Point(1158, 351)
        Me.Button_Notepad_Financial.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Notepad_Financial.Name = "Button_Notepad_Financial"
        Me.Button_Notepad_Financial.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button_Notepad_Financial.Size = New System.Drawing.Size(245, 28)
        Me.Button_Notepad_Financial.TabIndex = 89
        Me.Button_Notepad_Financial.Text = "Export this Report to NOTEPAD"
        Me.Button_Notepad_Financial.UseVisualStyleBackColor = True
        Me.Button_Notepad_Financial.Visible = False
        '
        'TextBox_Account_Number
        '
        Me.TextBox_Account_Number.Location = New System.Drawing.Point(310, 13)
        Me.TextBox_Account_Number.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Account_Number.Name = "TextBox_Account_Number"
        Me.TextBox_Account_Number.Size = New System.Drawing.Size(72, 22)
        Me.TextBox_Account_Number.TabIndex = 90
        Me.TextBox_Account_Number.Visible = False
        '
        'Button_Export_To_Excel
        '
        Me.Button_Export_To_Excel.Location = New System.Drawing.Point(1158, 405)
        Me.Button_Export_To_Excel.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Export_To_Excel.Name = "Button_Export_To_Excel"
        Me.Button_Export_To_Excel.Size = New System.Drawing.Size(245, 28)
        Me.Button_Export_To_Excel.TabIndex = 91
        Me.Button_Export_To_Excel.Text = "Export this Record to EXCEL"
        Me.Button_Export_To_Excel.UseVisualStyleBackColor = True
        Me.Button_Export_To_Excel.Visible = False
        '
        'ProgressBar_Excel
        '
        Me.ProgressBar_Excel.Location = New System.Drawing.Point(893, 408)
        Me.ProgressBar_Excel.Margin = New System.Windows.Forms.Padding(4)
        Me.ProgressBar_Excel.Name = "ProgressBar_Excel"
        Me.ProgressBar_Excel.Size = New System.Drawing.Size(509, 25)
        Me.ProgressBar_Excel.TabIndex = 92
        Me.ProgressBar_Excel.Visible = False
        '
        'Label_Exporting
        '
        Me.Label_Exporting.AutoSize = True
        Me.Label_Exporting.Location = New System.Drawing.Point(889, 390)
        Me.Label_Exporting.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Exporting.Name = "Label_Exporting"
        Me.Label_Exporting.Size = New System.Drawing.Size(482, 16)
        Me.Label_Exporting.TabIndex = 93
        Me.Label_Exporting.Text = "Exporting records from database to EXCEL, this will take a moment, please wait..."
        Me.Label_Exporting.Visible = False
        '
        'Label_Exporting_Notepad
        '
        Me.Label_Exporting_Notepad.AutoSize = True
        Me.Label_Exporting_Notepad.Location = New System.Drawing.Point(1155, 412)
        Me.Label_Exporting_Notepad.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Exporting_Notepad.Name = "Label_Exporting_Notepad"
        Me.Label_Exporting_Notepad.Size = New System.Drawing.Size(229, 16)
        Me.Label_Exporting_Notepad.TabIndex = 95
        Me.Label_Exporting_Notepad.Text = "Exporting to NOTEPAD, please wait..."
        Me.Label_Exporting_Notepad.Visible = False
        '
        'Button_Generate_Report
        '
        Me.Button_Generate_Report.Location = New System.Drawing.Point(13, 351)
        Me.Button_Generate_Report.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Generate_Report.Name = "Button_Generate_Report"
        Me.Button_Generate_Report.Size = New System.Drawing.Size(225, 28)
        Me.Button_Generate_Report.TabIndex = 95
        Me.Button_Generate_Report.Text = "Generate Financial Report"
        Me.Button_Generate_Report.UseVisualStyleBackColor = True
        Me.Button_Generate_Report.Visible = False
        '
        'Button_Generate_Records
        '
        Me.Button_Generate_Records.Location = New System.Drawing.Point(246, 351)
        Me.Button_Generate_Records.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Generate_Records.Name = "Button_Generate_Records"
        Me.Button_Generate_Records.Size = New System.Drawing.Size(248, 28)
        Me.Button_Generate_Records.TabIndex = 95
        Me.Button_Generate_Records.Text = "Generate All Transaction Records"
        Me.Button_Generate_Records.UseVisualStyleBackColor = True
        Me.Button_Generate_Records.Visible = False
        '
        'GroupBox_Select_Manually
        '
        Me.GroupBox_Select_Manually.BackColor = System.Drawing.SystemColors.Info
        Me.GroupBox_Select_Manually.Controls.Add(Me.Label9)
        Me.GroupBox_Select_Manually.Controls.Add(Me.Label10)
        Me.GroupBox_Select_Manually.Controls.Add(Me.DateTimePicker_To)
        Me.GroupBox_Select_Manually.Controls.Add(Me.DateTimePicker_From)
        Me.GroupBox_Select_Manually.ForeColor = System.Drawing.Color.DarkBlue
        Me.GroupBox_Select_Manually.Location = New System.Drawing.Point(294, 149)
        Me.GroupBox_Select_Manually.Name = "GroupBox_Select_Manually"
        Me.GroupBox_Select_Manually.Size = New System.Drawing.Size(152, 157)
        Me.GroupBox_Select_Manually.TabIndex = 159
        Me.GroupBox_Select_Manually.TabStop = False
        Me.GroupBox_Select_Manually.Text = "Select Date Range Manually:"
        Me.GroupBox_Select_Manually.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(14, 47)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 16)
        Me.Label9.TabIndex = 147
        Me.Label9.Text = "From:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(13, 108)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 16)
        Me.Label10.TabIndex = 148
        Me.Label10.Text = "To:"
        '
        'DateTimePicker_To
        '
        Me.DateTimePicker_To.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker_To.Location = New System.Drawing.Point(13, 128)
        Me.DateTimePicker_To.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker_To.Name = "DateTimePicker_To"
        Me.DateTimePicker_To.Size = New System.Drawing.Size(121, 22)
        Me.DateTimePicker_To.TabIndex = 145
        Me.DateTimePicker_To.Value = New Date(2023, 5, 27, 0, 0, 0, 0)
        '
        'DateTimePicker_From
        '
        Me.DateTimePicker_From.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker_From.Location = New System.Drawing.Point(11, 67)
        Me.DateTimePicker_From.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker_From.Name = "DateTimePicker_From"
        Me.DateTimePicker_From.Size = New System.Drawing.Size(123, 22)
        Me.DateTimePicker_From.TabIndex = 144
        Me.DateTimePicker_From.Value = New Date(2023, 5, 27, 0, 0, 0, 0)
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
        Me.GroupBox_Date_Range_Filter.Location = New System.Drawing.Point(60, 6)
        Me.GroupBox_Date_Range_Filter.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Date_Range_Filter.Name = "GroupBox_Date_Range_Filter"
        Me.GroupBox_Date_Range_Filter.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Date_Range_Filter.Size = New System.Drawing.Size(227, 301)
        Me.GroupBox_Date_Range_Filter.TabIndex = 158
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
        'DataGridView_Report
        '
        Me.DataGridView_Report.AllowUserToAddRows = False
        Me.DataGridView_Report.AllowUserToDeleteRows = False
        Me.DataGridView_Report.AllowUserToResizeColumns = False
        Me.DataGridView_Report.AllowUserToResizeRows = False
        Me.DataGridView_Report.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView_Report.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Report.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DataGridView_Report.Location = New System.Drawing.Point(692, 351)
        Me.DataGridView_Report.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView_Report.Name = "DataGridView_Report"
        Me.DataGridView_Report.RowHeadersVisible = False
        Me.DataGridView_Report.RowHeadersWidth = 50
        Me.DataGridView_Report.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView_Report.Size = New System.Drawing.Size(384, 25)
        Me.DataGridView_Report.TabIndex = 160
        Me.DataGridView_Report.Visible = False
        '
        'Label_Connecting
        '
        Me.Label_Connecting.AutoSize = True
        Me.Label_Connecting.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Connecting.ForeColor = System.Drawing.Color.Red
        Me.Label_Connecting.Location = New System.Drawing.Point(20, 321)
        Me.Label_Connecting.Name = "Label_Connecting"
        Me.Label_Connecting.Size = New System.Drawing.Size(127, 15)
        Me.Label_Connecting.TabIndex = 161
        Me.Label_Connecting.Text = "Connecting to cloud ..."
        Me.Label_Connecting.Visible = False
        '
        'Label_help
        '
        Me.Label_help.AutoSize = True
        Me.Label_help.Location = New System.Drawing.Point(14, 789)
        Me.Label_help.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_help.Name = "Label_help"
        Me.Label_help.Size = New System.Drawing.Size(356, 16)
        Me.Label_help.TabIndex = 162
        Me.Label_help.Text = "Left-click anywhere in a ROW in order to display the details."
        Me.Label_help.Visible = False
        '
        'Label_Search
        '
        Me.Label_Search.AutoSize = True
        Me.Label_Search.Location = New System.Drawing.Point(14, 417)
        Me.Label_Search.Name = "Label_Search"
        Me.Label_Search.Size = New System.Drawing.Size(316, 16)
        Me.Label_Search.TabIndex = 172
        Me.Label_Search.Text = "Search by TRANSACTION REFERENCE NUMBER"
        '
        'Button_Clear
        '
        Me.Button_Clear.Location = New System.Drawing.Point(422, 389)
        Me.Button_Clear.Name = "Button_Clear"
        Me.Button_Clear.Size = New System.Drawing.Size(75, 26)
        Me.Button_Clear.TabIndex = 171
        Me.Button_Clear.Text = "Clear"
        Me.Button_Clear.UseVisualStyleBackColor = True
        '
        'Button_Search
        '
        Me.Button_Search.Location = New System.Drawing.Point(341, 389)
        Me.Button_Search.Name = "Button_Search"
        Me.Button_Search.Size = New System.Drawing.Size(75, 26)
        Me.Button_Search.TabIndex = 170
        Me.Button_Search.Text = "Search"
        Me.Button_Search.UseVisualStyleBackColor = True
        '
        'reports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1419, 814)
        Me.Controls.Add(Me.Label_help)
        Me.Controls.Add(Me.GroupBox_Transaction)
        Me.Controls.Add(Me.Label_Connecting)
        Me.Controls.Add(Me.DataGridView_Report)
        Me.Controls.Add(Me.GroupBox_Select_Manually)
        Me.Controls.Add(Me.Button_Generate_Records)
        Me.Controls.Add(Me.GroupBox_Date_Range_Filter)
        Me.Controls.Add(Me.Button_Generate_Report)
        Me.Controls.Add(Me.Button_Notepad_Financial)
        Me.Controls.Add(Me.Label_Exporting_Notepad)
        Me.Controls.Add(Me.Button_Export_To_Excel)
        Me.Controls.Add(Me.Label_Exporting)
        Me.Controls.Add(Me.ProgressBar_Excel)
        Me.Controls.Add(Me.TextBox_Account_Number)
        Me.Controls.Add(Me.TextBox_Log)
        Me.Controls.Add(Me.TextBoxSearch)
        Me.Controls.Add(Me.DataGridViewReports)
        Me.Controls.Add(Me.GroupBox_Collection_Status)
        Me.Controls.Add(Me.GroupBox_Summary)
        Me.Controls.Add(Me.Label_Search)
        Me.Controls.Add(Me.Button_Clear)
        Me.Controls.Add(Me.Button_Search)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "reports"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AlbeLia® - Financial Report"
        CType(Me.DataGridViewReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_Collection_Status.ResumeLayout(False)
        Me.GroupBox_Collection_Status.PerformLayout()
        Me.GroupBox_Transaction.ResumeLayout(False)
        Me.GroupBox_Transaction.PerformLayout()
        Me.GroupBox_Summary.ResumeLayout(False)
        Me.GroupBox_Summary.PerformLayout()
        Me.GroupBox_Select_Manually.ResumeLayout(False)
        Me.GroupBox_Select_Manually.PerformLayout()
        Me.GroupBox_Date_Range_Filter.ResumeLayout(False)
        Me.GroupBox_Date_Range_Filter.PerformLayout()
        CType(Me.DataGridView_Report, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
