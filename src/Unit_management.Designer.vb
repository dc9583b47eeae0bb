Partial Class Unit_management
  Inherits System.Windows.Forms.Form

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Unit_management))
    Me.DataGridView_All = New System.Windows.Forms.DataGridView()
    Me.ContextMenuStrip_View_Owner = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.add_new_owner = New System.Windows.Forms.ToolStripMenuItem()
    Me.add_new_tenant = New System.Windows.Forms.ToolStripMenuItem()
    Me.edit_owner = New System.Windows.Forms.ToolStripMenuItem()
    Me.view_all_owners = New System.Windows.Forms.ToolStripMenuItem()
    Me.view_all_tenants = New System.Windows.Forms.ToolStripMenuItem()
    Me.GroupBox_Owner = New System.Windows.Forms.GroupBox()
    Me.Label_Present_Owner = New System.Windows.Forms.Label()
    Me.TextBox_Initial_Electricity_Meter_Reading = New System.Windows.Forms.TextBox()
    Me.Label_IEMR = New System.Windows.Forms.Label()
    Me.TextBox_Electricity_Meter_Serial_Number = New System.Windows.Forms.TextBox()
    Me.Label_EMSN = New System.Windows.Forms.Label()
    Me.TextBox_Area = New System.Windows.Forms.TextBox()
    Me.Label_Area = New System.Windows.Forms.Label()
    Me.TextBox_Unit_Location = New System.Windows.Forms.TextBox()
    Me.Label_Unit_Location = New System.Windows.Forms.Label()
    Me.Label_Active = New System.Windows.Forms.Label()
    Me.ComboBox_Active = New System.Windows.Forms.ComboBox()
    Me.ComboBox_Officer = New System.Windows.Forms.ComboBox()
    Me.ComboBox_Bill_MD = New System.Windows.Forms.ComboBox()
    Me.Label_Officer = New System.Windows.Forms.Label()
    Me.Label_Bill_MD = New System.Windows.Forms.Label()
    Me.TextBox_Vehicles = New System.Windows.Forms.TextBox()
    Me.Label_Vehicles = New System.Windows.Forms.Label()
    Me.TextBox_Initial_Water_Meter_Reading = New System.Windows.Forms.TextBox()
    Me.Label_IWMR = New System.Windows.Forms.Label()
    Me.Textbox_Water_Meter_Serial_Number = New System.Windows.Forms.TextBox()
    Me.Textbox_Email = New System.Windows.Forms.TextBox()
    Me.Textbox_Mobile = New System.Windows.Forms.TextBox()
    Me.Label_WMSN = New System.Windows.Forms.Label()
    Me.Label_Email = New System.Windows.Forms.Label()
    Me.Label_Mobile = New System.Windows.Forms.Label()
    Me.Textbox_Last_Name = New System.Windows.Forms.TextBox()
    Me.Textbox_First_Name = New System.Windows.Forms.TextBox()
    Me.Textbox_Account_Number = New System.Windows.Forms.TextBox()
    Me.Label_LN = New System.Windows.Forms.Label()
    Me.Label_FN = New System.Windows.Forms.Label()
    Me.Label_AN = New System.Windows.Forms.Label()
    Me.Label_KB_ID = New System.Windows.Forms.Label()
    Me.TextBox_TLN_Temp = New System.Windows.Forms.TextBox()
    Me.TextBox_TFN_Temp = New System.Windows.Forms.TextBox()
    Me.Button_Update_Tenant = New System.Windows.Forms.Button()
    Me.TextBox_TAN = New System.Windows.Forms.TextBox()
    Me.Button_Export_To_Excel_Tenant = New System.Windows.Forms.Button()
    Me.TextBox_TEA = New System.Windows.Forms.TextBox()
    Me.Label_Exporting_Tenant = New System.Windows.Forms.Label()
    Me.ProgressBar_Excel_Tenant = New System.Windows.Forms.ProgressBar()
    Me.TextBox_TMN = New System.Windows.Forms.TextBox()
    Me.Label_Exporting_Owner = New System.Windows.Forms.Label()
    Me.TextBox_TLN = New System.Windows.Forms.TextBox()
    Me.ProgressBar_Excel_Owner = New System.Windows.Forms.ProgressBar()
    Me.TextBox_Search_Tenant = New System.Windows.Forms.TextBox()
    Me.TextBox_TFN = New System.Windows.Forms.TextBox()
    Me.Label_TAN = New System.Windows.Forms.Label()
    Me.Label_TEA = New System.Windows.Forms.Label()
    Me.Label_TMN = New System.Windows.Forms.Label()
    Me.Label_TLN = New System.Windows.Forms.Label()
    Me.Label_TFN = New System.Windows.Forms.Label()
    Me.DataGridView_Tenant = New System.Windows.Forms.DataGridView()
    Me.ContextMenuStrip_Edit_Delete_Tenant = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.edit_tenant = New System.Windows.Forms.ToolStripMenuItem()
    Me.delete_tenant = New System.Windows.Forms.ToolStripMenuItem()
    Me.Label_Present_Tenant = New System.Windows.Forms.Label()
    Me.Textbox_Transaction_Reference_Number = New System.Windows.Forms.TextBox()
    Me.Label_Unit_Number = New System.Windows.Forms.Label()
    Me.Button_Add_Owner = New System.Windows.Forms.Button()
    Me.Button_Add_Tenant = New System.Windows.Forms.Button()
    Me.Label_Unit = New System.Windows.Forms.Label()
    Me.Button_Update_Owner = New System.Windows.Forms.Button()
    Me.CheckBox_Search_Owner_byAccountNumber = New System.Windows.Forms.CheckBox()
    Me.CheckBox_Search_Owner_byLastname = New System.Windows.Forms.CheckBox()
    Me.Button_Export_To_Excel_Owner = New System.Windows.Forms.Button()
    Me.TextBox_Search_Owner = New System.Windows.Forms.TextBox()
    Me.DataGridView_Owner = New System.Windows.Forms.DataGridView()
    Me.ContextMenuStrip_Delete_Owner = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.delete_owner_account = New System.Windows.Forms.ToolStripMenuItem()
    Me.Button_Random_OMI = New System.Windows.Forms.Button()
    Me.Button_Generate = New System.Windows.Forms.Button()
    Me.TextBox_Log = New System.Windows.Forms.TextBox()
    Me.Textbox_Random_Account_Number = New System.Windows.Forms.TextBox()
    Me.Button_Random_AN = New System.Windows.Forms.Button()
    Me.CheckBox_Search_All_byAccountNumber = New System.Windows.Forms.CheckBox()
    Me.CheckBox_Search_All_byLastName = New System.Windows.Forms.CheckBox()
    Me.Button_Refresh = New System.Windows.Forms.Button()
    Me.TextBox_Search_All = New System.Windows.Forms.TextBox()
    Me.Label_help = New System.Windows.Forms.Label()
    Me.Textbox_Transaction_Reference_Number_OMI = New System.Windows.Forms.TextBox()
    Me.Label_Connecting = New System.Windows.Forms.Label()
    Me.Label_Back = New System.Windows.Forms.Label()
    Me.GroupBox_All = New System.Windows.Forms.GroupBox()
    Me.Button_Clear_Search_All = New System.Windows.Forms.Button()
    Me.Button_Search_All = New System.Windows.Forms.Button()
    Me.GroupBox_All_Owner = New System.Windows.Forms.GroupBox()
    Me.Button_Clear_Search_Owner = New System.Windows.Forms.Button()
    Me.Button_Search_Owner = New System.Windows.Forms.Button()
    Me.GroupBox_All_Tenant = New System.Windows.Forms.GroupBox()
    Me.Label_Search = New System.Windows.Forms.Label()
    Me.Button_Clear_Search_Tenant = New System.Windows.Forms.Button()
    Me.Button_Search_Tenant = New System.Windows.Forms.Button()
    Me.GroupBox_Tenant = New System.Windows.Forms.GroupBox()
    Me.Button1 = New System.Windows.Forms.Button()
    Me.Button2 = New System.Windows.Forms.Button()
    Me.Button3 = New System.Windows.Forms.Button()
    Me.Button4 = New System.Windows.Forms.Button()
    Me.Button5 = New System.Windows.Forms.Button()
    Me.Button_Clear = New System.Windows.Forms.Button()
    CType(Me.DataGridView_All, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.ContextMenuStrip_View_Owner.SuspendLayout()
    Me.GroupBox_Owner.SuspendLayout()
    CType(Me.DataGridView_Tenant, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.ContextMenuStrip_Edit_Delete_Tenant.SuspendLayout()
    CType(Me.DataGridView_Owner, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.ContextMenuStrip_Delete_Owner.SuspendLayout()
    Me.GroupBox_All.SuspendLayout()
    Me.GroupBox_All_Owner.SuspendLayout()
    Me.GroupBox_All_Tenant.SuspendLayout()
    Me.GroupBox_Tenant.SuspendLayout()
    Me.SuspendLayout()
    '
    'DataGridView_All
    '
    Me.DataGridView_All.AllowUserToAddRows = False
    Me.DataGridView_All.AllowUserToDeleteRows = False
    Me.DataGridView_All.AllowUserToResizeColumns = False
    Me.DataGridView_All.AllowUserToResizeRows = False
    Me.DataGridView_All.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
    Me.DataGridView_All.BackgroundColor = System.Drawing.SystemColors.Info
    Me.DataGridView_All.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.DataGridView_All.ContextMenuStrip = Me.ContextMenuStrip_View_Owner
    Me.DataGridView_All.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    Me.DataGridView_All.Location = New System.Drawing.Point(8, 94)
    Me.DataGridView_All.Margin = New System.Windows.Forms.Padding(4)
    Me.DataGridView_All.MultiSelect = False
    Me.DataGridView_All.Name = "DataGridView_All"
    Me.DataGridView_All.RowHeadersVisible = False
    Me.DataGridView_All.RowHeadersWidth = 50
    Me.DataGridView_All.Size = New System.Drawing.Size(922, 659)
    Me.DataGridView_All.TabIndex = 1
    '
    'ContextMenuStrip_View_Owner
    '
    Me.ContextMenuStrip_View_Owner.ImageScalingSize = New System.Drawing.Size(20, 20)
    Me.ContextMenuStrip_View_Owner.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.add_new_owner, Me.add_new_tenant, Me.edit_owner, Me.view_all_owners, Me.view_all_tenants})
    Me.ContextMenuStrip_View_Owner.Name = "ContextMenuStripEditor"
    Me.ContextMenuStrip_View_Owner.Size = New System.Drawing.Size(189, 124)
    '
    'add_new_owner
    '
    Me.add_new_owner.Name = "add_new_owner"
    Me.add_new_owner.Size = New System.Drawing.Size(188, 24)
    Me.add_new_owner.Text = "Add New Owner"
    '
    'add_new_tenant
    '
    Me.add_new_tenant.Name = "add_new_tenant"
    Me.add_new_tenant.Size = New System.Drawing.Size(188, 24)
    Me.add_new_tenant.Text = "Add New Tenant"
    '
    'edit_owner
    '
    Me.edit_owner.Name = "edit_owner"
    Me.edit_owner.Size = New System.Drawing.Size(188, 24)
    Me.edit_owner.Text = "Edit Owner"
    '
    'view_all_owners
    '
    Me.view_all_owners.Name = "view_all_owners"
    Me.view_all_owners.Size = New System.Drawing.Size(188, 24)
    Me.view_all_owners.Text = "View All Owners"
    '
    'view_all_tenants
    '
    Me.view_all_tenants.Name = "view_all_tenants"
    Me.view_all_tenants.Size = New System.Drawing.Size(188, 24)
    Me.view_all_tenants.Text = "View All Tenants"
    '
    'GroupBox_Owner
    '
    Me.GroupBox_Owner.Controls.Add(Me.Label_Present_Owner)
    Me.GroupBox_Owner.Controls.Add(Me.TextBox_Initial_Electricity_Meter_Reading)
    Me.GroupBox_Owner.Controls.Add(Me.Label_IEMR)
    Me.GroupBox_Owner.Controls.Add(Me.TextBox_Electricity_Meter_Serial_Number)
    Me.GroupBox_Owner.Controls.Add(Me.Label_EMSN)
    Me.GroupBox_Owner.Controls.Add(Me.TextBox_Area)
    Me.GroupBox_Owner.Controls.Add(Me.Label_Area)
    Me.GroupBox_Owner.Controls.Add(Me.TextBox_Unit_Location)
    Me.GroupBox_Owner.Controls.Add(Me.Label_Unit_Location)
    Me.GroupBox_Owner.Controls.Add(Me.Label_Active)
    Me.GroupBox_Owner.Controls.Add(Me.ComboBox_Active)
    Me.GroupBox_Owner.Controls.Add(Me.ComboBox_Officer)
    Me.GroupBox_Owner.Controls.Add(Me.ComboBox_Bill_MD)
    Me.GroupBox_Owner.Controls.Add(Me.Label_Officer)
    Me.GroupBox_Owner.Controls.Add(Me.Label_Bill_MD)
    Me.GroupBox_Owner.Controls.Add(Me.TextBox_Vehicles)
    Me.GroupBox_Owner.Controls.Add(Me.Label_Vehicles)
    Me.GroupBox_Owner.Controls.Add(Me.TextBox_Initial_Water_Meter_Reading)
    Me.GroupBox_Owner.Controls.Add(Me.Label_IWMR)
    Me.GroupBox_Owner.Controls.Add(Me.Textbox_Water_Meter_Serial_Number)
    Me.GroupBox_Owner.Controls.Add(Me.Textbox_Email)
    Me.GroupBox_Owner.Controls.Add(Me.Textbox_Mobile)
    Me.GroupBox_Owner.Controls.Add(Me.Label_WMSN)
    Me.GroupBox_Owner.Controls.Add(Me.Label_Email)
    Me.GroupBox_Owner.Controls.Add(Me.Label_Mobile)
    Me.GroupBox_Owner.Controls.Add(Me.Textbox_Last_Name)
    Me.GroupBox_Owner.Controls.Add(Me.Textbox_First_Name)
    Me.GroupBox_Owner.Controls.Add(Me.Textbox_Account_Number)
    Me.GroupBox_Owner.Controls.Add(Me.Label_LN)
    Me.GroupBox_Owner.Controls.Add(Me.Label_FN)
    Me.GroupBox_Owner.Controls.Add(Me.Label_AN)
    Me.GroupBox_Owner.Location = New System.Drawing.Point(16, 50)
    Me.GroupBox_Owner.Margin = New System.Windows.Forms.Padding(4)
    Me.GroupBox_Owner.Name = "GroupBox_Owner"
    Me.GroupBox_Owner.Padding = New System.Windows.Forms.Padding(4)
    Me.GroupBox_Owner.Size = New System.Drawing.Size(439, 526)
    Me.GroupBox_Owner.TabIndex = 4
    Me.GroupBox_Owner.TabStop = False
    '
    'Label_Present_Owner
    '
    Me.Label_Present_Owner.AutoSize = True
    Me.Label_Present_Owner.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label_Present_Owner.ForeColor = System.Drawing.Color.Blue
    Me.Label_Present_Owner.Location = New System.Drawing.Point(13, 16)
    Me.Label_Present_Owner.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_Present_Owner.Name = "Label_Present_Owner"
    Me.Label_Present_Owner.Size = New System.Drawing.Size(185, 18)
    Me.Label_Present_Owner.TabIndex = 149
    Me.Label_Present_Owner.Text = "Present Owner Information"
    '
    'TextBox_Initial_Electricity_Meter_Reading
    '
    Me.TextBox_Initial_Electricity_Meter_Reading.Location = New System.Drawing.Point(221, 464)
    Me.TextBox_Initial_Electricity_Meter_Reading.Margin = New System.Windows.Forms.Padding(4)
    Me.TextBox_Initial_Electricity_Meter_Reading.MaxLength = 11
    Me.TextBox_Initial_Electricity_Meter_Reading.Name = "TextBox_Initial_Electricity_Meter_Reading"
    Me.TextBox_Initial_Electricity_Meter_Reading.Size = New System.Drawing.Size(197, 22)
    Me.TextBox_Initial_Electricity_Meter_Reading.TabIndex = 10
    '
    'Label_IEMR
    '
    Me.Label_IEMR.AutoSize = True
    Me.Label_IEMR.Location = New System.Drawing.Point(3, 467)
    Me.Label_IEMR.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_IEMR.Name = "Label_IEMR"
    Me.Label_IEMR.Size = New System.Drawing.Size(192, 16)
    Me.Label_IEMR.TabIndex = 134
    Me.Label_IEMR.Text = "Initial Electricity Meter Reading:"
    '
    'TextBox_Electricity_Meter_Serial_Number
    '
    Me.TextBox_Electricity_Meter_Serial_Number.Location = New System.Drawing.Point(221, 432)
    Me.TextBox_Electricity_Meter_Serial_Number.Margin = New System.Windows.Forms.Padding(4)
    Me.TextBox_Electricity_Meter_Serial_Number.Name = "TextBox_Electricity_Meter_Serial_Number"
    Me.TextBox_Electricity_Meter_Serial_Number.Size = New System.Drawing.Size(197, 22)
    Me.TextBox_Electricity_Meter_Serial_Number.TabIndex = 9
    '
    'Label_EMSN
    '
    Me.Label_EMSN.AutoSize = True
    Me.Label_EMSN.Location = New System.Drawing.Point(4, 435)
    Me.Label_EMSN.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_EMSN.Name = "Label_EMSN"
    Me.Label_EMSN.Size = New System.Drawing.Size(193, 16)
    Me.Label_EMSN.TabIndex = 131
    Me.Label_EMSN.Text = "Electricity Meter Serial Number:"
    '
    'TextBox_Area
    '
    Me.TextBox_Area.Location = New System.Drawing.Point(221, 202)
    Me.TextBox_Area.Margin = New System.Windows.Forms.Padding(4)
    Me.TextBox_Area.MaxLength = 6
    Me.TextBox_Area.Name = "TextBox_Area"
    Me.TextBox_Area.Size = New System.Drawing.Size(197, 22)
    Me.TextBox_Area.TabIndex = 5
    '
    'Label_Area
    '
    Me.Label_Area.AutoSize = True
    Me.Label_Area.Location = New System.Drawing.Point(27, 206)
    Me.Label_Area.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_Area.Name = "Label_Area"
    Me.Label_Area.Size = New System.Drawing.Size(170, 16)
    Me.Label_Area.TabIndex = 129
    Me.Label_Area.Text = "Unit Area (in Square Meter):"
    '
    'TextBox_Unit_Location
    '
    Me.TextBox_Unit_Location.Location = New System.Drawing.Point(221, 234)
    Me.TextBox_Unit_Location.Margin = New System.Windows.Forms.Padding(4)
    Me.TextBox_Unit_Location.Name = "TextBox_Unit_Location"
    Me.TextBox_Unit_Location.Size = New System.Drawing.Size(197, 22)
    Me.TextBox_Unit_Location.TabIndex = 6
    '
    'Label_Unit_Location
    '
    Me.Label_Unit_Location.AutoSize = True
    Me.Label_Unit_Location.Location = New System.Drawing.Point(108, 238)
    Me.Label_Unit_Location.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_Unit_Location.Name = "Label_Unit_Location"
    Me.Label_Unit_Location.Size = New System.Drawing.Size(90, 16)
    Me.Label_Unit_Location.TabIndex = 127
    Me.Label_Unit_Location.Text = "Unit  Location:"
    '
    'Label_Active
    '
    Me.Label_Active.AutoSize = True
    Me.Label_Active.Location = New System.Drawing.Point(276, 305)
    Me.Label_Active.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_Active.Name = "Label_Active"
    Me.Label_Active.Size = New System.Drawing.Size(51, 16)
    Me.Label_Active.TabIndex = 126
    Me.Label_Active.Text = "Active?"
    '
    'ComboBox_Active
    '
    Me.ComboBox_Active.AutoCompleteCustomSource.AddRange(New String() {"Yes", "No"})
    Me.ComboBox_Active.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboBox_Active.FormattingEnabled = True
    Me.ComboBox_Active.Items.AddRange(New Object() {"Yes", "No"})
    Me.ComboBox_Active.Location = New System.Drawing.Point(345, 301)
    Me.ComboBox_Active.Margin = New System.Windows.Forms.Padding(4)
    Me.ComboBox_Active.MaxDropDownItems = 2
    Me.ComboBox_Active.Name = "ComboBox_Active"
    Me.ComboBox_Active.Size = New System.Drawing.Size(73, 24)
    Me.ComboBox_Active.TabIndex = 14
    '
    'ComboBox_Officer
    '
    Me.ComboBox_Officer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboBox_Officer.FormattingEnabled = True
    Me.ComboBox_Officer.Items.AddRange(New Object() {"Yes", "No"})
    Me.ComboBox_Officer.Location = New System.Drawing.Point(345, 335)
    Me.ComboBox_Officer.Margin = New System.Windows.Forms.Padding(4)
    Me.ComboBox_Officer.MaxDropDownItems = 2
    Me.ComboBox_Officer.Name = "ComboBox_Officer"
    Me.ComboBox_Officer.Size = New System.Drawing.Size(73, 24)
    Me.ComboBox_Officer.TabIndex = 13
    '
    'ComboBox_Bill_MD
    '
    Me.ComboBox_Bill_MD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboBox_Bill_MD.FormattingEnabled = True
    Me.ComboBox_Bill_MD.Items.AddRange(New Object() {"Yes", "No"})
    Me.ComboBox_Bill_MD.Location = New System.Drawing.Point(345, 266)
    Me.ComboBox_Bill_MD.Margin = New System.Windows.Forms.Padding(4)
    Me.ComboBox_Bill_MD.MaxDropDownItems = 2
    Me.ComboBox_Bill_MD.Name = "ComboBox_Bill_MD"
    Me.ComboBox_Bill_MD.Size = New System.Drawing.Size(73, 24)
    Me.ComboBox_Bill_MD.TabIndex = 12
    '
    'Label_Officer
    '
    Me.Label_Officer.AutoSize = True
    Me.Label_Officer.Location = New System.Drawing.Point(275, 339)
    Me.Label_Officer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_Officer.Name = "Label_Officer"
    Me.Label_Officer.Size = New System.Drawing.Size(52, 16)
    Me.Label_Officer.TabIndex = 124
    Me.Label_Officer.Text = "Officer?"
    '
    'Label_Bill_MD
    '
    Me.Label_Bill_MD.AutoSize = True
    Me.Label_Bill_MD.Location = New System.Drawing.Point(43, 260)
    Me.Label_Bill_MD.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_Bill_MD.Name = "Label_Bill_MD"
    Me.Label_Bill_MD.Size = New System.Drawing.Size(274, 32)
    Me.Label_Bill_MD.TabIndex = 123
    Me.Label_Bill_MD.Text = "Bill monthly recurring transactions" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or Generate monthly" &
    " incentive (if applicable)?"
    Me.Label_Bill_MD.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'TextBox_Vehicles
    '
    Me.TextBox_Vehicles.Location = New System.Drawing.Point(221, 496)
    Me.TextBox_Vehicles.Margin = New System.Windows.Forms.Padding(4)
    Me.TextBox_Vehicles.MaxLength = 3
    Me.TextBox_Vehicles.Name = "TextBox_Vehicles"
    Me.TextBox_Vehicles.Size = New System.Drawing.Size(197, 22)
    Me.TextBox_Vehicles.TabIndex = 11
    '
    'Label_Vehicles
    '
    Me.Label_Vehicles.AutoSize = True
    Me.Label_Vehicles.Location = New System.Drawing.Point(51, 499)
    Me.Label_Vehicles.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_Vehicles.Name = "Label_Vehicles"
    Me.Label_Vehicles.Size = New System.Drawing.Size(147, 16)
    Me.Label_Vehicles.TabIndex = 122
    Me.Label_Vehicles.Text = "No. of Vehicles Parked:"
    '
    'TextBox_Initial_Water_Meter_Reading
    '
    Me.TextBox_Initial_Water_Meter_Reading.Location = New System.Drawing.Point(221, 400)
    Me.TextBox_Initial_Water_Meter_Reading.Margin = New System.Windows.Forms.Padding(4)
    Me.TextBox_Initial_Water_Meter_Reading.MaxLength = 11
    Me.TextBox_Initial_Water_Meter_Reading.Name = "TextBox_Initial_Water_Meter_Reading"
    Me.TextBox_Initial_Water_Meter_Reading.Size = New System.Drawing.Size(197, 22)
    Me.TextBox_Initial_Water_Meter_Reading.TabIndex = 8
    '
    'Label_IWMR
    '
    Me.Label_IWMR.AutoSize = True
    Me.Label_IWMR.Location = New System.Drawing.Point(24, 403)
    Me.Label_IWMR.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_IWMR.Name = "Label_IWMR"
    Me.Label_IWMR.Size = New System.Drawing.Size(171, 16)
    Me.Label_IWMR.TabIndex = 117
    Me.Label_IWMR.Text = "Initial Water Meter Reading:"
    '
    'Textbox_Water_Meter_Serial_Number
    '
    Me.Textbox_Water_Meter_Serial_Number.Location = New System.Drawing.Point(221, 368)
    Me.Textbox_Water_Meter_Serial_Number.Margin = New System.Windows.Forms.Padding(4)
    Me.Textbox_Water_Meter_Serial_Number.Name = "Textbox_Water_Meter_Serial_Number"
    Me.Textbox_Water_Meter_Serial_Number.Size = New System.Drawing.Size(197, 22)
    Me.Textbox_Water_Meter_Serial_Number.TabIndex = 7
    '
    'Textbox_Email
    '
    Me.Textbox_Email.Location = New System.Drawing.Point(221, 138)
    Me.Textbox_Email.Margin = New System.Windows.Forms.Padding(4)
    Me.Textbox_Email.Name = "Textbox_Email"
    Me.Textbox_Email.Size = New System.Drawing.Size(197, 22)
    Me.Textbox_Email.TabIndex = 3
    '
    'Textbox_Mobile
    '
    Me.Textbox_Mobile.Location = New System.Drawing.Point(221, 170)
    Me.Textbox_Mobile.Margin = New System.Windows.Forms.Padding(4)
    Me.Textbox_Mobile.MaxLength = 11
    Me.Textbox_Mobile.Name = "Textbox_Mobile"
    Me.Textbox_Mobile.Size = New System.Drawing.Size(197, 22)
    Me.Textbox_Mobile.TabIndex = 4
    '
    'Label_WMSN
    '
    Me.Label_WMSN.AutoSize = True
    Me.Label_WMSN.Location = New System.Drawing.Point(25, 371)
    Me.Label_WMSN.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_WMSN.Name = "Label_WMSN"
    Me.Label_WMSN.Size = New System.Drawing.Size(172, 16)
    Me.Label_WMSN.TabIndex = 107
    Me.Label_WMSN.Text = "Water Meter Serial Number:"
    '
    'Label_Email
    '
    Me.Label_Email.AutoSize = True
    Me.Label_Email.Location = New System.Drawing.Point(108, 142)
    Me.Label_Email.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_Email.Name = "Label_Email"
    Me.Label_Email.Size = New System.Drawing.Size(98, 16)
    Me.Label_Email.TabIndex = 106
    Me.Label_Email.Text = "Email Address:"
    '
    'Label_Mobile
    '
    Me.Label_Mobile.AutoSize = True
    Me.Label_Mobile.Location = New System.Drawing.Point(101, 174)
    Me.Label_Mobile.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_Mobile.Name = "Label_Mobile"
    Me.Label_Mobile.Size = New System.Drawing.Size(102, 16)
    Me.Label_Mobile.TabIndex = 105
    Me.Label_Mobile.Text = "Mobile Number:"
    '
    'Textbox_Last_Name
    '
    Me.Textbox_Last_Name.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.Textbox_Last_Name.Location = New System.Drawing.Point(221, 106)
    Me.Textbox_Last_Name.Margin = New System.Windows.Forms.Padding(4)
    Me.Textbox_Last_Name.Name = "Textbox_Last_Name"
    Me.Textbox_Last_Name.Size = New System.Drawing.Size(197, 22)
    Me.Textbox_Last_Name.TabIndex = 2
    '
    'Textbox_First_Name
    '
    Me.Textbox_First_Name.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.Textbox_First_Name.Location = New System.Drawing.Point(221, 74)
    Me.Textbox_First_Name.Margin = New System.Windows.Forms.Padding(4)
    Me.Textbox_First_Name.Name = "Textbox_First_Name"
    Me.Textbox_First_Name.Size = New System.Drawing.Size(197, 22)
    Me.Textbox_First_Name.TabIndex = 1
    '
    'Textbox_Account_Number
    '
    Me.Textbox_Account_Number.Enabled = False
    Me.Textbox_Account_Number.Location = New System.Drawing.Point(221, 42)
    Me.Textbox_Account_Number.Margin = New System.Windows.Forms.Padding(4)
    Me.Textbox_Account_Number.Name = "Textbox_Account_Number"
    Me.Textbox_Account_Number.Size = New System.Drawing.Size(197, 22)
    Me.Textbox_Account_Number.TabIndex = 6
    '
    'Label_LN
    '
    Me.Label_LN.AutoSize = True
    Me.Label_LN.Location = New System.Drawing.Point(128, 110)
    Me.Label_LN.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_LN.Name = "Label_LN"
    Me.Label_LN.Size = New System.Drawing.Size(75, 16)
    Me.Label_LN.TabIndex = 2
    Me.Label_LN.Text = "Last Name:"
    '
    'Label_FN
    '
    Me.Label_FN.AutoSize = True
    Me.Label_FN.Location = New System.Drawing.Point(129, 78)
    Me.Label_FN.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_FN.Name = "Label_FN"
    Me.Label_FN.Size = New System.Drawing.Size(75, 16)
    Me.Label_FN.TabIndex = 1
    Me.Label_FN.Text = "First Name:"
    '
    'Label_AN
    '
    Me.Label_AN.AutoSize = True
    Me.Label_AN.Location = New System.Drawing.Point(54, 46)
    Me.Label_AN.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_AN.Name = "Label_AN"
    Me.Label_AN.Size = New System.Drawing.Size(150, 16)
    Me.Label_AN.TabIndex = 0
    Me.Label_AN.Text = "Owner Account Number:"
    '
    'Label_KB_ID
    '
    Me.Label_KB_ID.AutoSize = True
    Me.Label_KB_ID.ForeColor = System.Drawing.SystemColors.ButtonHighlight
    Me.Label_KB_ID.Location = New System.Drawing.Point(503, 6)
    Me.Label_KB_ID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_KB_ID.Name = "Label_KB_ID"
    Me.Label_KB_ID.Size = New System.Drawing.Size(49, 16)
    Me.Label_KB_ID.TabIndex = 118
    Me.Label_KB_ID.Text = "999999"
    Me.Label_KB_ID.Visible = False
    '
    'TextBox_TLN_Temp
    '
    Me.TextBox_TLN_Temp.Location = New System.Drawing.Point(10, 103)
    Me.TextBox_TLN_Temp.Margin = New System.Windows.Forms.Padding(4)
    Me.TextBox_TLN_Temp.Name = "TextBox_TLN_Temp"
    Me.TextBox_TLN_Temp.Size = New System.Drawing.Size(71, 22)
    Me.TextBox_TLN_Temp.TabIndex = 148
    Me.TextBox_TLN_Temp.Visible = False
    '
    'TextBox_TFN_Temp
    '
    Me.TextBox_TFN_Temp.Location = New System.Drawing.Point(10, 71)
    Me.TextBox_TFN_Temp.Margin = New System.Windows.Forms.Padding(4)
    Me.TextBox_TFN_Temp.Name = "TextBox_TFN_Temp"
    Me.TextBox_TFN_Temp.Size = New System.Drawing.Size(71, 22)
    Me.TextBox_TFN_Temp.TabIndex = 147
    Me.TextBox_TFN_Temp.Visible = False
    '
    'Button_Update_Tenant
    '
    Me.Button_Update_Tenant.Location = New System.Drawing.Point(176, 775)
    Me.Button_Update_Tenant.Margin = New System.Windows.Forms.Padding(4)
    Me.Button_Update_Tenant.Name = "Button_Update_Tenant"
    Me.Button_Update_Tenant.Size = New System.Drawing.Size(76, 28)
    Me.Button_Update_Tenant.TabIndex = 23
    Me.Button_Update_Tenant.Text = "Update"
    Me.Button_Update_Tenant.UseVisualStyleBackColor = True
    Me.Button_Update_Tenant.Visible = False
    '
    'TextBox_TAN
    '
    Me.TextBox_TAN.Enabled = False
    Me.TextBox_TAN.Location = New System.Drawing.Point(223, 39)
    Me.TextBox_TAN.Margin = New System.Windows.Forms.Padding(4)
    Me.TextBox_TAN.Name = "TextBox_TAN"
    Me.TextBox_TAN.Size = New System.Drawing.Size(197, 22)
    Me.TextBox_TAN.TabIndex = 19
    '
    'Button_Export_To_Excel_Tenant
    '
    Me.Button_Export_To_Excel_Tenant.Location = New System.Drawing.Point(654, 10)
    Me.Button_Export_To_Excel_Tenant.Margin = New System.Windows.Forms.Padding(4)
    Me.Button_Export_To_Excel_Tenant.Name = "Button_Export_To_Excel_Tenant"
    Me.Button_Export_To_Excel_Tenant.Size = New System.Drawing.Size(271, 28)
    Me.Button_Export_To_Excel_Tenant.TabIndex = 112
    Me.Button_Export_To_Excel_Tenant.Text = "Export all tenant's data to EXCEL"
    Me.Button_Export_To_Excel_Tenant.UseVisualStyleBackColor = True
    Me.Button_Export_To_Excel_Tenant.Visible = False
    '
    'TextBox_TEA
    '
    Me.TextBox_TEA.Location = New System.Drawing.Point(223, 134)
    Me.TextBox_TEA.Margin = New System.Windows.Forms.Padding(4)
    Me.TextBox_TEA.Name = "TextBox_TEA"
    Me.TextBox_TEA.Size = New System.Drawing.Size(197, 22)
    Me.TextBox_TEA.TabIndex = 17
    '
    'Label_Exporting_Tenant
    '
    Me.Label_Exporting_Tenant.AutoSize = True
    Me.Label_Exporting_Tenant.Location = New System.Drawing.Point(402, 44)
    Me.Label_Exporting_Tenant.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_Exporting_Tenant.Name = "Label_Exporting_Tenant"
    Me.Label_Exporting_Tenant.Size = New System.Drawing.Size(482, 16)
    Me.Label_Exporting_Tenant.TabIndex = 114
    Me.Label_Exporting_Tenant.Text = "Exporting records from database to EXCEL, this will take a moment, please wait..."
    Me.Label_Exporting_Tenant.Visible = False
    '
    'ProgressBar_Excel_Tenant
    '
    Me.ProgressBar_Excel_Tenant.Location = New System.Drawing.Point(418, 63)
    Me.ProgressBar_Excel_Tenant.Margin = New System.Windows.Forms.Padding(4)
    Me.ProgressBar_Excel_Tenant.Name = "ProgressBar_Excel_Tenant"
    Me.ProgressBar_Excel_Tenant.Size = New System.Drawing.Size(508, 25)
    Me.ProgressBar_Excel_Tenant.TabIndex = 113
    Me.ProgressBar_Excel_Tenant.Visible = False
    '
    'TextBox_TMN
    '
    Me.TextBox_TMN.Location = New System.Drawing.Point(223, 166)
    Me.TextBox_TMN.Margin = New System.Windows.Forms.Padding(4)
    Me.TextBox_TMN.MaxLength = 11
    Me.TextBox_TMN.Name = "TextBox_TMN"
    Me.TextBox_TMN.Size = New System.Drawing.Size(197, 22)
    Me.TextBox_TMN.TabIndex = 18
    '
    'Label_Exporting_Owner
    '
    Me.Label_Exporting_Owner.AutoSize = True
    Me.Label_Exporting_Owner.Location = New System.Drawing.Point(448, 46)
    Me.Label_Exporting_Owner.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_Exporting_Owner.Name = "Label_Exporting_Owner"
    Me.Label_Exporting_Owner.Size = New System.Drawing.Size(482, 16)
    Me.Label_Exporting_Owner.TabIndex = 109
    Me.Label_Exporting_Owner.Text = "Exporting records from database to EXCEL, this will take a moment, please wait..."
    Me.Label_Exporting_Owner.Visible = False
    '
    'TextBox_TLN
    '
    Me.TextBox_TLN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.TextBox_TLN.Location = New System.Drawing.Point(223, 102)
    Me.TextBox_TLN.Margin = New System.Windows.Forms.Padding(4)
    Me.TextBox_TLN.Name = "TextBox_TLN"
    Me.TextBox_TLN.Size = New System.Drawing.Size(197, 22)
    Me.TextBox_TLN.TabIndex = 16
    '
    'ProgressBar_Excel_Owner
    '
    Me.ProgressBar_Excel_Owner.Location = New System.Drawing.Point(422, 66)
    Me.ProgressBar_Excel_Owner.Margin = New System.Windows.Forms.Padding(4)
    Me.ProgressBar_Excel_Owner.Name = "ProgressBar_Excel_Owner"
    Me.ProgressBar_Excel_Owner.Size = New System.Drawing.Size(508, 25)
    Me.ProgressBar_Excel_Owner.TabIndex = 108
    Me.ProgressBar_Excel_Owner.Visible = False
    '
    'TextBox_Search_Tenant
    '
    Me.TextBox_Search_Tenant.BackColor = System.Drawing.SystemColors.Info
    Me.TextBox_Search_Tenant.Location = New System.Drawing.Point(11, 12)
    Me.TextBox_Search_Tenant.Margin = New System.Windows.Forms.Padding(4)
    Me.TextBox_Search_Tenant.Name = "TextBox_Search_Tenant"
    Me.TextBox_Search_Tenant.Size = New System.Drawing.Size(347, 22)
    Me.TextBox_Search_Tenant.TabIndex = 27
    '
    'TextBox_TFN
    '
    Me.TextBox_TFN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.TextBox_TFN.Location = New System.Drawing.Point(223, 70)
    Me.TextBox_TFN.Margin = New System.Windows.Forms.Padding(4)
    Me.TextBox_TFN.Name = "TextBox_TFN"
    Me.TextBox_TFN.Size = New System.Drawing.Size(197, 22)
    Me.TextBox_TFN.TabIndex = 15
    '
    'Label_TAN
    '
    Me.Label_TAN.AutoSize = True
    Me.Label_TAN.Location = New System.Drawing.Point(40, 43)
    Me.Label_TAN.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_TAN.Name = "Label_TAN"
    Me.Label_TAN.Size = New System.Drawing.Size(154, 16)
    Me.Label_TAN.TabIndex = 140
    Me.Label_TAN.Text = "Tenant Account Number:"
    '
    'Label_TEA
    '
    Me.Label_TEA.AutoSize = True
    Me.Label_TEA.Location = New System.Drawing.Point(98, 138)
    Me.Label_TEA.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_TEA.Name = "Label_TEA"
    Me.Label_TEA.Size = New System.Drawing.Size(98, 16)
    Me.Label_TEA.TabIndex = 139
    Me.Label_TEA.Text = "Email Address:"
    '
    'Label_TMN
    '
    Me.Label_TMN.AutoSize = True
    Me.Label_TMN.Location = New System.Drawing.Point(91, 170)
    Me.Label_TMN.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_TMN.Name = "Label_TMN"
    Me.Label_TMN.Size = New System.Drawing.Size(102, 16)
    Me.Label_TMN.TabIndex = 138
    Me.Label_TMN.Text = "Mobile Number:"
    '
    'Label_TLN
    '
    Me.Label_TLN.AutoSize = True
    Me.Label_TLN.Location = New System.Drawing.Point(119, 106)
    Me.Label_TLN.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_TLN.Name = "Label_TLN"
    Me.Label_TLN.Size = New System.Drawing.Size(75, 16)
    Me.Label_TLN.TabIndex = 137
    Me.Label_TLN.Text = "Last Name:"
    '
    'Label_TFN
    '
    Me.Label_TFN.AutoSize = True
    Me.Label_TFN.Location = New System.Drawing.Point(120, 74)
    Me.Label_TFN.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_TFN.Name = "Label_TFN"
    Me.Label_TFN.Size = New System.Drawing.Size(75, 16)
    Me.Label_TFN.TabIndex = 136
    Me.Label_TFN.Text = "First Name:"
    '
    'DataGridView_Tenant
    '
    Me.DataGridView_Tenant.AllowUserToAddRows = False
    Me.DataGridView_Tenant.AllowUserToDeleteRows = False
    Me.DataGridView_Tenant.AllowUserToResizeColumns = False
    Me.DataGridView_Tenant.AllowUserToResizeRows = False
    Me.DataGridView_Tenant.BackgroundColor = System.Drawing.SystemColors.Info
    Me.DataGridView_Tenant.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.DataGridView_Tenant.ContextMenuStrip = Me.ContextMenuStrip_Edit_Delete_Tenant
    Me.DataGridView_Tenant.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    Me.DataGridView_Tenant.Location = New System.Drawing.Point(12, 98)
    Me.DataGridView_Tenant.Margin = New System.Windows.Forms.Padding(4)
    Me.DataGridView_Tenant.MultiSelect = False
    Me.DataGridView_Tenant.Name = "DataGridView_Tenant"
    Me.DataGridView_Tenant.RowHeadersVisible = False
    Me.DataGridView_Tenant.RowHeadersWidth = 51
    Me.DataGridView_Tenant.Size = New System.Drawing.Size(917, 650)
    Me.DataGridView_Tenant.TabIndex = 111
    '
    'ContextMenuStrip_Edit_Delete_Tenant
    '
    Me.ContextMenuStrip_Edit_Delete_Tenant.ImageScalingSize = New System.Drawing.Size(20, 20)
    Me.ContextMenuStrip_Edit_Delete_Tenant.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.edit_tenant, Me.delete_tenant})
    Me.ContextMenuStrip_Edit_Delete_Tenant.Name = "ContextMenuStrip_Tenant"
    Me.ContextMenuStrip_Edit_Delete_Tenant.Size = New System.Drawing.Size(171, 52)
    '
    'edit_tenant
    '
    Me.edit_tenant.Name = "edit_tenant"
    Me.edit_tenant.Size = New System.Drawing.Size(170, 24)
    Me.edit_tenant.Text = "Edit Tenant"
    '
    'delete_tenant
    '
    Me.delete_tenant.Name = "delete_tenant"
    Me.delete_tenant.Size = New System.Drawing.Size(170, 24)
    Me.delete_tenant.Text = "Delete Tenant"
    '
    'Label_Present_Tenant
    '
    Me.Label_Present_Tenant.AutoSize = True
    Me.Label_Present_Tenant.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label_Present_Tenant.ForeColor = System.Drawing.Color.Blue
    Me.Label_Present_Tenant.Location = New System.Drawing.Point(9, 16)
    Me.Label_Present_Tenant.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_Present_Tenant.Name = "Label_Present_Tenant"
    Me.Label_Present_Tenant.Size = New System.Drawing.Size(186, 18)
    Me.Label_Present_Tenant.TabIndex = 135
    Me.Label_Present_Tenant.Text = "Present Tenant Information"
    '
    'Textbox_Transaction_Reference_Number
    '
    Me.Textbox_Transaction_Reference_Number.Location = New System.Drawing.Point(560, 0)
    Me.Textbox_Transaction_Reference_Number.Margin = New System.Windows.Forms.Padding(4)
    Me.Textbox_Transaction_Reference_Number.Name = "Textbox_Transaction_Reference_Number"
    Me.Textbox_Transaction_Reference_Number.Size = New System.Drawing.Size(25, 22)
    Me.Textbox_Transaction_Reference_Number.TabIndex = 110
    Me.Textbox_Transaction_Reference_Number.Visible = False
    '
    'Label_Unit_Number
    '
    Me.Label_Unit_Number.AutoSize = True
    Me.Label_Unit_Number.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label_Unit_Number.ForeColor = System.Drawing.Color.Green
    Me.Label_Unit_Number.Location = New System.Drawing.Point(110, 19)
    Me.Label_Unit_Number.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_Unit_Number.Name = "Label_Unit_Number"
    Me.Label_Unit_Number.Size = New System.Drawing.Size(0, 25)
    Me.Label_Unit_Number.TabIndex = 16
    '
    'Button_Add_Owner
    '
    Me.Button_Add_Owner.Location = New System.Drawing.Point(16, 775)
    Me.Button_Add_Owner.Margin = New System.Windows.Forms.Padding(4)
    Me.Button_Add_Owner.Name = "Button_Add_Owner"
    Me.Button_Add_Owner.Size = New System.Drawing.Size(132, 28)
    Me.Button_Add_Owner.TabIndex = 12
    Me.Button_Add_Owner.Text = "Add New Owner"
    Me.Button_Add_Owner.UseVisualStyleBackColor = True
    Me.Button_Add_Owner.Visible = False
    '
    'Button_Add_Tenant
    '
    Me.Button_Add_Tenant.Location = New System.Drawing.Point(151, 775)
    Me.Button_Add_Tenant.Margin = New System.Windows.Forms.Padding(4)
    Me.Button_Add_Tenant.Name = "Button_Add_Tenant"
    Me.Button_Add_Tenant.Size = New System.Drawing.Size(143, 28)
    Me.Button_Add_Tenant.TabIndex = 20
    Me.Button_Add_Tenant.Text = "Add New Tenant"
    Me.Button_Add_Tenant.UseVisualStyleBackColor = True
    Me.Button_Add_Tenant.Visible = False
    '
    'Label_Unit
    '
    Me.Label_Unit.AutoSize = True
    Me.Label_Unit.Location = New System.Drawing.Point(18, 25)
    Me.Label_Unit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_Unit.Name = "Label_Unit"
    Me.Label_Unit.Size = New System.Drawing.Size(84, 16)
    Me.Label_Unit.TabIndex = 3
    Me.Label_Unit.Text = "Unit Number:"
    '
    'Button_Update_Owner
    '
    Me.Button_Update_Owner.Location = New System.Drawing.Point(294, 775)
    Me.Button_Update_Owner.Margin = New System.Windows.Forms.Padding(4)
    Me.Button_Update_Owner.Name = "Button_Update_Owner"
    Me.Button_Update_Owner.Size = New System.Drawing.Size(76, 28)
    Me.Button_Update_Owner.TabIndex = 13
    Me.Button_Update_Owner.Text = "Update"
    Me.Button_Update_Owner.UseVisualStyleBackColor = True
    Me.Button_Update_Owner.Visible = False
    '
    'CheckBox_Search_Owner_byAccountNumber
    '
    Me.CheckBox_Search_Owner_byAccountNumber.AutoSize = True
    Me.CheckBox_Search_Owner_byAccountNumber.Location = New System.Drawing.Point(8, 71)
    Me.CheckBox_Search_Owner_byAccountNumber.Margin = New System.Windows.Forms.Padding(4)
    Me.CheckBox_Search_Owner_byAccountNumber.Name = "CheckBox_Search_Owner_byAccountNumber"
    Me.CheckBox_Search_Owner_byAccountNumber.Size = New System.Drawing.Size(221, 20)
    Me.CheckBox_Search_Owner_byAccountNumber.TabIndex = 122
    Me.CheckBox_Search_Owner_byAccountNumber.Text = "Search by ACCOUNT NUMBER"
    Me.CheckBox_Search_Owner_byAccountNumber.UseVisualStyleBackColor = True
    '
    'CheckBox_Search_Owner_byLastname
    '
    Me.CheckBox_Search_Owner_byLastname.AutoSize = True
    Me.CheckBox_Search_Owner_byLastname.Checked = True
    Me.CheckBox_Search_Owner_byLastname.CheckState = System.Windows.Forms.CheckState.Checked
    Me.CheckBox_Search_Owner_byLastname.Location = New System.Drawing.Point(8, 44)
    Me.CheckBox_Search_Owner_byLastname.Margin = New System.Windows.Forms.Padding(4)
    Me.CheckBox_Search_Owner_byLastname.Name = "CheckBox_Search_Owner_byLastname"
    Me.CheckBox_Search_Owner_byLastname.Size = New System.Drawing.Size(166, 20)
    Me.CheckBox_Search_Owner_byLastname.TabIndex = 121
    Me.CheckBox_Search_Owner_byLastname.Text = "Search by LASTNAME"
    Me.CheckBox_Search_Owner_byLastname.UseVisualStyleBackColor = True
    '
    'Button_Export_To_Excel_Owner
    '
    Me.Button_Export_To_Excel_Owner.Location = New System.Drawing.Point(659, 13)
    Me.Button_Export_To_Excel_Owner.Margin = New System.Windows.Forms.Padding(4)
    Me.Button_Export_To_Excel_Owner.Name = "Button_Export_To_Excel_Owner"
    Me.Button_Export_To_Excel_Owner.Size = New System.Drawing.Size(271, 28)
    Me.Button_Export_To_Excel_Owner.TabIndex = 107
    Me.Button_Export_To_Excel_Owner.Text = "Export all unit owner's data to EXCEL"
    Me.Button_Export_To_Excel_Owner.UseVisualStyleBackColor = True
    '
    'TextBox_Search_Owner
    '
    Me.TextBox_Search_Owner.BackColor = System.Drawing.SystemColors.Info
    Me.TextBox_Search_Owner.Location = New System.Drawing.Point(8, 13)
    Me.TextBox_Search_Owner.Margin = New System.Windows.Forms.Padding(4)
    Me.TextBox_Search_Owner.Name = "TextBox_Search_Owner"
    Me.TextBox_Search_Owner.Size = New System.Drawing.Size(347, 22)
    Me.TextBox_Search_Owner.TabIndex = 120
    '
    'DataGridView_Owner
    '
    Me.DataGridView_Owner.AllowUserToAddRows = False
    Me.DataGridView_Owner.AllowUserToDeleteRows = False
    Me.DataGridView_Owner.AllowUserToResizeColumns = False
    Me.DataGridView_Owner.AllowUserToResizeRows = False
    Me.DataGridView_Owner.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
    Me.DataGridView_Owner.BackgroundColor = System.Drawing.SystemColors.Info
    Me.DataGridView_Owner.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.DataGridView_Owner.ContextMenuStrip = Me.ContextMenuStrip_Delete_Owner
    Me.DataGridView_Owner.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    Me.DataGridView_Owner.Location = New System.Drawing.Point(8, 99)
    Me.DataGridView_Owner.Margin = New System.Windows.Forms.Padding(4)
    Me.DataGridView_Owner.MultiSelect = False
    Me.DataGridView_Owner.Name = "DataGridView_Owner"
    Me.DataGridView_Owner.RowHeadersVisible = False
    Me.DataGridView_Owner.RowHeadersWidth = 50
    Me.DataGridView_Owner.Size = New System.Drawing.Size(921, 649)
    Me.DataGridView_Owner.TabIndex = 119
    '
    'ContextMenuStrip_Delete_Owner
    '
    Me.ContextMenuStrip_Delete_Owner.ImageScalingSize = New System.Drawing.Size(20, 20)
    Me.ContextMenuStrip_Delete_Owner.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.delete_owner_account})
    Me.ContextMenuStrip_Delete_Owner.Name = "ContextMenuStrip_Tenant"
    Me.ContextMenuStrip_Delete_Owner.Size = New System.Drawing.Size(170, 28)
    '
    'delete_owner_account
    '
    Me.delete_owner_account.Name = "delete_owner_account"
    Me.delete_owner_account.Size = New System.Drawing.Size(169, 24)
    Me.delete_owner_account.Text = "Delete Owner"
    '
    'Button_Random_OMI
    '
    Me.Button_Random_OMI.Location = New System.Drawing.Point(626, -4)
    Me.Button_Random_OMI.Margin = New System.Windows.Forms.Padding(4)
    Me.Button_Random_OMI.Name = "Button_Random_OMI"
    Me.Button_Random_OMI.Size = New System.Drawing.Size(125, 28)
    Me.Button_Random_OMI.TabIndex = 111
    Me.Button_Random_OMI.Text = "Button_Random_OMI"
    Me.Button_Random_OMI.UseVisualStyleBackColor = True
    Me.Button_Random_OMI.Visible = False
    '
    'Button_Generate
    '
    Me.Button_Generate.Location = New System.Drawing.Point(1070, -6)
    Me.Button_Generate.Margin = New System.Windows.Forms.Padding(4)
    Me.Button_Generate.Name = "Button_Generate"
    Me.Button_Generate.Size = New System.Drawing.Size(81, 28)
    Me.Button_Generate.TabIndex = 13
    Me.Button_Generate.Text = "Generate"
    Me.Button_Generate.UseVisualStyleBackColor = True
    Me.Button_Generate.Visible = False
    '
    'TextBox_Log
    '
    Me.TextBox_Log.Location = New System.Drawing.Point(759, 1)
    Me.TextBox_Log.Margin = New System.Windows.Forms.Padding(4)
    Me.TextBox_Log.Multiline = True
    Me.TextBox_Log.Name = "TextBox_Log"
    Me.TextBox_Log.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.TextBox_Log.Size = New System.Drawing.Size(106, 26)
    Me.TextBox_Log.TabIndex = 106
    Me.TextBox_Log.Visible = False
    '
    'Textbox_Random_Account_Number
    '
    Me.Textbox_Random_Account_Number.Location = New System.Drawing.Point(873, 2)
    Me.Textbox_Random_Account_Number.Margin = New System.Windows.Forms.Padding(4)
    Me.Textbox_Random_Account_Number.Name = "Textbox_Random_Account_Number"
    Me.Textbox_Random_Account_Number.Size = New System.Drawing.Size(24, 22)
    Me.Textbox_Random_Account_Number.TabIndex = 105
    Me.Textbox_Random_Account_Number.Visible = False
    '
    'Button_Random_AN
    '
    Me.Button_Random_AN.Location = New System.Drawing.Point(953, -6)
    Me.Button_Random_AN.Margin = New System.Windows.Forms.Padding(4)
    Me.Button_Random_AN.Name = "Button_Random_AN"
    Me.Button_Random_AN.Size = New System.Drawing.Size(109, 28)
    Me.Button_Random_AN.TabIndex = 104
    Me.Button_Random_AN.Text = "Button_Random_AN"
    Me.Button_Random_AN.UseVisualStyleBackColor = True
    Me.Button_Random_AN.Visible = False
    '
    'CheckBox_Search_All_byAccountNumber
    '
    Me.CheckBox_Search_All_byAccountNumber.AutoSize = True
    Me.CheckBox_Search_All_byAccountNumber.Location = New System.Drawing.Point(8, 68)
    Me.CheckBox_Search_All_byAccountNumber.Margin = New System.Windows.Forms.Padding(4)
    Me.CheckBox_Search_All_byAccountNumber.Name = "CheckBox_Search_All_byAccountNumber"
    Me.CheckBox_Search_All_byAccountNumber.Size = New System.Drawing.Size(221, 20)
    Me.CheckBox_Search_All_byAccountNumber.TabIndex = 26
    Me.CheckBox_Search_All_byAccountNumber.Text = "Search by ACCOUNT NUMBER"
    Me.CheckBox_Search_All_byAccountNumber.UseVisualStyleBackColor = True
    '
    'CheckBox_Search_All_byLastName
    '
    Me.CheckBox_Search_All_byLastName.AutoSize = True
    Me.CheckBox_Search_All_byLastName.Checked = True
    Me.CheckBox_Search_All_byLastName.CheckState = System.Windows.Forms.CheckState.Checked
    Me.CheckBox_Search_All_byLastName.Location = New System.Drawing.Point(8, 42)
    Me.CheckBox_Search_All_byLastName.Margin = New System.Windows.Forms.Padding(4)
    Me.CheckBox_Search_All_byLastName.Name = "CheckBox_Search_All_byLastName"
    Me.CheckBox_Search_All_byLastName.Size = New System.Drawing.Size(166, 20)
    Me.CheckBox_Search_All_byLastName.TabIndex = 25
    Me.CheckBox_Search_All_byLastName.Text = "Search by LASTNAME"
    Me.CheckBox_Search_All_byLastName.UseVisualStyleBackColor = True
    '
    'Button_Refresh
    '
    Me.Button_Refresh.Location = New System.Drawing.Point(905, -2)
    Me.Button_Refresh.Margin = New System.Windows.Forms.Padding(4)
    Me.Button_Refresh.Name = "Button_Refresh"
    Me.Button_Refresh.Size = New System.Drawing.Size(40, 28)
    Me.Button_Refresh.TabIndex = 100
    Me.Button_Refresh.Text = "Refresh"
    Me.Button_Refresh.UseVisualStyleBackColor = True
    Me.Button_Refresh.Visible = False
    '
    'TextBox_Search_All
    '
    Me.TextBox_Search_All.BackColor = System.Drawing.SystemColors.Info
    Me.TextBox_Search_All.Location = New System.Drawing.Point(7, 14)
    Me.TextBox_Search_All.Margin = New System.Windows.Forms.Padding(4)
    Me.TextBox_Search_All.Name = "TextBox_Search_All"
    Me.TextBox_Search_All.Size = New System.Drawing.Size(347, 22)
    Me.TextBox_Search_All.TabIndex = 24
    '
    'Label_help
    '
    Me.Label_help.AutoSize = True
    Me.Label_help.Location = New System.Drawing.Point(473, 796)
    Me.Label_help.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_help.Name = "Label_help"
    Me.Label_help.Size = New System.Drawing.Size(690, 16)
    Me.Label_help.TabIndex = 117
    Me.Label_help.Text = "To get started, left-click anywhere in a ROW in order to display the details. Rig" &
    "ht-click to access the dropdown menu."
    '
    'Textbox_Transaction_Reference_Number_OMI
    '
    Me.Textbox_Transaction_Reference_Number_OMI.Location = New System.Drawing.Point(593, 0)
    Me.Textbox_Transaction_Reference_Number_OMI.Margin = New System.Windows.Forms.Padding(4)
    Me.Textbox_Transaction_Reference_Number_OMI.Name = "Textbox_Transaction_Reference_Number_OMI"
    Me.Textbox_Transaction_Reference_Number_OMI.Size = New System.Drawing.Size(25, 22)
    Me.Textbox_Transaction_Reference_Number_OMI.TabIndex = 123
    Me.Textbox_Transaction_Reference_Number_OMI.Visible = False
    '
    'Label_Connecting
    '
    Me.Label_Connecting.AutoSize = True
    Me.Label_Connecting.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label_Connecting.ForeColor = System.Drawing.Color.Red
    Me.Label_Connecting.Location = New System.Drawing.Point(1235, 796)
    Me.Label_Connecting.Name = "Label_Connecting"
    Me.Label_Connecting.Size = New System.Drawing.Size(127, 15)
    Me.Label_Connecting.TabIndex = 124
    Me.Label_Connecting.Text = "Connecting to cloud ..."
    Me.Label_Connecting.Visible = False
    '
    'Label_Back
    '
    Me.Label_Back.AutoSize = True
    Me.Label_Back.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
    Me.Label_Back.ForeColor = System.Drawing.Color.Red
    Me.Label_Back.Location = New System.Drawing.Point(1338, 4)
    Me.Label_Back.Name = "Label_Back"
    Me.Label_Back.Size = New System.Drawing.Size(25, 25)
    Me.Label_Back.TabIndex = 125
    Me.Label_Back.Text = "<"
    Me.Label_Back.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.Label_Back.Visible = False
    '
    'GroupBox_All
    '
    Me.GroupBox_All.Controls.Add(Me.Button_Clear_Search_All)
    Me.GroupBox_All.Controls.Add(Me.Button_Search_All)
    Me.GroupBox_All.Controls.Add(Me.TextBox_Search_All)
    Me.GroupBox_All.Controls.Add(Me.CheckBox_Search_All_byLastName)
    Me.GroupBox_All.Controls.Add(Me.CheckBox_Search_All_byAccountNumber)
    Me.GroupBox_All.Controls.Add(Me.DataGridView_All)
    Me.GroupBox_All.Location = New System.Drawing.Point(484, 53)
    Me.GroupBox_All.Name = "GroupBox_All"
    Me.GroupBox_All.Size = New System.Drawing.Size(891, 158)
    Me.GroupBox_All.TabIndex = 126
    Me.GroupBox_All.TabStop = False
    '
    'Button_Clear_Search_All
    '
    Me.Button_Clear_Search_All.Location = New System.Drawing.Point(442, 12)
    Me.Button_Clear_Search_All.Name = "Button_Clear_Search_All"
    Me.Button_Clear_Search_All.Size = New System.Drawing.Size(75, 26)
    Me.Button_Clear_Search_All.TabIndex = 170
    Me.Button_Clear_Search_All.Text = "Clear"
    Me.Button_Clear_Search_All.UseVisualStyleBackColor = True
    '
    'Button_Search_All
    '
    Me.Button_Search_All.Location = New System.Drawing.Point(361, 12)
    Me.Button_Search_All.Name = "Button_Search_All"
    Me.Button_Search_All.Size = New System.Drawing.Size(75, 26)
    Me.Button_Search_All.TabIndex = 169
    Me.Button_Search_All.Text = "Search"
    Me.Button_Search_All.UseVisualStyleBackColor = True
    '
    'GroupBox_All_Owner
    '
    Me.GroupBox_All_Owner.Controls.Add(Me.Button_Clear_Search_Owner)
    Me.GroupBox_All_Owner.Controls.Add(Me.Button_Export_To_Excel_Owner)
    Me.GroupBox_All_Owner.Controls.Add(Me.Button_Search_Owner)
    Me.GroupBox_All_Owner.Controls.Add(Me.DataGridView_Owner)
    Me.GroupBox_All_Owner.Controls.Add(Me.TextBox_Search_Owner)
    Me.GroupBox_All_Owner.Controls.Add(Me.CheckBox_Search_Owner_byAccountNumber)
    Me.GroupBox_All_Owner.Controls.Add(Me.CheckBox_Search_Owner_byLastname)
    Me.GroupBox_All_Owner.Controls.Add(Me.Label_Exporting_Owner)
    Me.GroupBox_All_Owner.Controls.Add(Me.ProgressBar_Excel_Owner)
    Me.GroupBox_All_Owner.Location = New System.Drawing.Point(476, 256)
    Me.GroupBox_All_Owner.Name = "GroupBox_All_Owner"
    Me.GroupBox_All_Owner.Size = New System.Drawing.Size(891, 169)
    Me.GroupBox_All_Owner.TabIndex = 171
    Me.GroupBox_All_Owner.TabStop = False
    '
    'Button_Clear_Search_Owner
    '
    Me.Button_Clear_Search_Owner.Location = New System.Drawing.Point(443, 11)
    Me.Button_Clear_Search_Owner.Name = "Button_Clear_Search_Owner"
    Me.Button_Clear_Search_Owner.Size = New System.Drawing.Size(75, 26)
    Me.Button_Clear_Search_Owner.TabIndex = 173
    Me.Button_Clear_Search_Owner.Text = "Clear"
    Me.Button_Clear_Search_Owner.UseVisualStyleBackColor = True
    '
    'Button_Search_Owner
    '
    Me.Button_Search_Owner.Location = New System.Drawing.Point(362, 11)
    Me.Button_Search_Owner.Name = "Button_Search_Owner"
    Me.Button_Search_Owner.Size = New System.Drawing.Size(75, 26)
    Me.Button_Search_Owner.TabIndex = 172
    Me.Button_Search_Owner.Text = "Search"
    Me.Button_Search_Owner.UseVisualStyleBackColor = True
    '
    'GroupBox_All_Tenant
    '
    Me.GroupBox_All_Tenant.Controls.Add(Me.Label_Search)
    Me.GroupBox_All_Tenant.Controls.Add(Me.Button_Clear_Search_Tenant)
    Me.GroupBox_All_Tenant.Controls.Add(Me.TextBox_Search_Tenant)
    Me.GroupBox_All_Tenant.Controls.Add(Me.Button_Search_Tenant)
    Me.GroupBox_All_Tenant.Controls.Add(Me.DataGridView_Tenant)
    Me.GroupBox_All_Tenant.Controls.Add(Me.Button_Export_To_Excel_Tenant)
    Me.GroupBox_All_Tenant.Controls.Add(Me.ProgressBar_Excel_Tenant)
    Me.GroupBox_All_Tenant.Controls.Add(Me.Label_Exporting_Tenant)
    Me.GroupBox_All_Tenant.Location = New System.Drawing.Point(476, 434)
    Me.GroupBox_All_Tenant.Name = "GroupBox_All_Tenant"
    Me.GroupBox_All_Tenant.Size = New System.Drawing.Size(902, 232)
    Me.GroupBox_All_Tenant.TabIndex = 174
    Me.GroupBox_All_Tenant.TabStop = False
    '
    'Label_Search
    '
    Me.Label_Search.AutoSize = True
    Me.Label_Search.Location = New System.Drawing.Point(12, 41)
    Me.Label_Search.Name = "Label_Search"
    Me.Label_Search.Size = New System.Drawing.Size(144, 16)
    Me.Label_Search.TabIndex = 176
    Me.Label_Search.Text = "Search by LASTNAME"
    '
    'Button_Clear_Search_Tenant
    '
    Me.Button_Clear_Search_Tenant.Location = New System.Drawing.Point(446, 10)
    Me.Button_Clear_Search_Tenant.Name = "Button_Clear_Search_Tenant"
    Me.Button_Clear_Search_Tenant.Size = New System.Drawing.Size(75, 26)
    Me.Button_Clear_Search_Tenant.TabIndex = 175
    Me.Button_Clear_Search_Tenant.Text = "Clear"
    Me.Button_Clear_Search_Tenant.UseVisualStyleBackColor = True
    '
    'Button_Search_Tenant
    '
    Me.Button_Search_Tenant.Location = New System.Drawing.Point(365, 10)
    Me.Button_Search_Tenant.Name = "Button_Search_Tenant"
    Me.Button_Search_Tenant.Size = New System.Drawing.Size(75, 26)
    Me.Button_Search_Tenant.TabIndex = 174
    Me.Button_Search_Tenant.Text = "Search"
    Me.Button_Search_Tenant.UseVisualStyleBackColor = True
    '
    'GroupBox_Tenant
    '
    Me.GroupBox_Tenant.Controls.Add(Me.Button1)
    Me.GroupBox_Tenant.Controls.Add(Me.TextBox_TLN_Temp)
    Me.GroupBox_Tenant.Controls.Add(Me.Button2)
    Me.GroupBox_Tenant.Controls.Add(Me.TextBox_TFN_Temp)
    Me.GroupBox_Tenant.Controls.Add(Me.Button3)
    Me.GroupBox_Tenant.Controls.Add(Me.Button4)
    Me.GroupBox_Tenant.Controls.Add(Me.TextBox_TAN)
    Me.GroupBox_Tenant.Controls.Add(Me.Button5)
    Me.GroupBox_Tenant.Controls.Add(Me.TextBox_TEA)
    Me.GroupBox_Tenant.Controls.Add(Me.Label_Present_Tenant)
    Me.GroupBox_Tenant.Controls.Add(Me.TextBox_TMN)
    Me.GroupBox_Tenant.Controls.Add(Me.Label_TFN)
    Me.GroupBox_Tenant.Controls.Add(Me.TextBox_TLN)
    Me.GroupBox_Tenant.Controls.Add(Me.Label_TLN)
    Me.GroupBox_Tenant.Controls.Add(Me.TextBox_TFN)
    Me.GroupBox_Tenant.Controls.Add(Me.Label_TMN)
    Me.GroupBox_Tenant.Controls.Add(Me.Label_TAN)
    Me.GroupBox_Tenant.Controls.Add(Me.Label_TEA)
    Me.GroupBox_Tenant.Location = New System.Drawing.Point(16, 573)
    Me.GroupBox_Tenant.Margin = New System.Windows.Forms.Padding(4)
    Me.GroupBox_Tenant.Name = "GroupBox_Tenant"
    Me.GroupBox_Tenant.Padding = New System.Windows.Forms.Padding(4)
    Me.GroupBox_Tenant.Size = New System.Drawing.Size(439, 194)
    Me.GroupBox_Tenant.TabIndex = 150
    Me.GroupBox_Tenant.TabStop = False
    '
    'Button1
    '
    Me.Button1.Location = New System.Drawing.Point(165, 759)
    Me.Button1.Margin = New System.Windows.Forms.Padding(4)
    Me.Button1.Name = "Button1"
    Me.Button1.Size = New System.Drawing.Size(76, 28)
    Me.Button1.TabIndex = 23
    Me.Button1.Text = "Update"
    Me.Button1.UseVisualStyleBackColor = True
    Me.Button1.Visible = False
    '
    'Button2
    '
    Me.Button2.Location = New System.Drawing.Point(5, 759)
    Me.Button2.Margin = New System.Windows.Forms.Padding(4)
    Me.Button2.Name = "Button2"
    Me.Button2.Size = New System.Drawing.Size(132, 28)
    Me.Button2.TabIndex = 12
    Me.Button2.Text = "Add New Owner"
    Me.Button2.UseVisualStyleBackColor = True
    Me.Button2.Visible = False
    '
    'Button3
    '
    Me.Button3.Location = New System.Drawing.Point(360, 759)
    Me.Button3.Margin = New System.Windows.Forms.Padding(4)
    Me.Button3.Name = "Button3"
    Me.Button3.Size = New System.Drawing.Size(73, 28)
    Me.Button3.TabIndex = 14
    Me.Button3.Text = "Clear All"
    Me.Button3.UseVisualStyleBackColor = True
    Me.Button3.Visible = False
    '
    'Button4
    '
    Me.Button4.Location = New System.Drawing.Point(140, 759)
    Me.Button4.Margin = New System.Windows.Forms.Padding(4)
    Me.Button4.Name = "Button4"
    Me.Button4.Size = New System.Drawing.Size(143, 28)
    Me.Button4.TabIndex = 20
    Me.Button4.Text = "Add New Tenant"
    Me.Button4.UseVisualStyleBackColor = True
    Me.Button4.Visible = False
    '
    'Button5
    '
    Me.Button5.Location = New System.Drawing.Point(283, 759)
    Me.Button5.Margin = New System.Windows.Forms.Padding(4)
    Me.Button5.Name = "Button5"
    Me.Button5.Size = New System.Drawing.Size(76, 28)
    Me.Button5.TabIndex = 13
    Me.Button5.Text = "Update"
    Me.Button5.UseVisualStyleBackColor = True
    Me.Button5.Visible = False
    '
    'Button_Clear
    '
    Me.Button_Clear.Location = New System.Drawing.Point(1159, -10)
    Me.Button_Clear.Margin = New System.Windows.Forms.Padding(4)
    Me.Button_Clear.Name = "Button_Clear"
    Me.Button_Clear.Size = New System.Drawing.Size(109, 28)
    Me.Button_Clear.TabIndex = 175
    Me.Button_Clear.Text = "Clear"
    Me.Button_Clear.UseVisualStyleBackColor = True
    Me.Button_Clear.Visible = False
    '
    'Unit_management
    '
    Me.AcceptButton = Me.Button_Add_Owner
    Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(1419, 814)
    Me.ContextMenuStrip = Me.ContextMenuStrip_View_Owner
    Me.Controls.Add(Me.Button_Clear)
    Me.Controls.Add(Me.GroupBox_All_Tenant)
    Me.Controls.Add(Me.GroupBox_All_Owner)
    Me.Controls.Add(Me.Button_Update_Tenant)
    Me.Controls.Add(Me.Label_KB_ID)
    Me.Controls.Add(Me.Label_Back)
    Me.Controls.Add(Me.GroupBox_Tenant)
    Me.Controls.Add(Me.Label_Unit_Number)
    Me.Controls.Add(Me.Label_Unit)
    Me.Controls.Add(Me.Label_Connecting)
    Me.Controls.Add(Me.Textbox_Transaction_Reference_Number_OMI)
    Me.Controls.Add(Me.Label_help)
    Me.Controls.Add(Me.GroupBox_Owner)
    Me.Controls.Add(Me.TextBox_Log)
    Me.Controls.Add(Me.Button_Refresh)
    Me.Controls.Add(Me.Button_Random_OMI)
    Me.Controls.Add(Me.Textbox_Random_Account_Number)
    Me.Controls.Add(Me.Button_Generate)
    Me.Controls.Add(Me.Button_Random_AN)
    Me.Controls.Add(Me.Textbox_Transaction_Reference_Number)
    Me.Controls.Add(Me.Button_Add_Owner)
    Me.Controls.Add(Me.Button_Update_Owner)
    Me.Controls.Add(Me.Button_Add_Tenant)
    Me.Controls.Add(Me.GroupBox_All)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Margin = New System.Windows.Forms.Padding(4)
    Me.Name = "Unit_management"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "AlbeLia® - Unit Management"
    CType(Me.DataGridView_All, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ContextMenuStrip_View_Owner.ResumeLayout(False)
    Me.GroupBox_Owner.ResumeLayout(False)
    Me.GroupBox_Owner.PerformLayout()
    CType(Me.DataGridView_Tenant, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ContextMenuStrip_Edit_Delete_Tenant.ResumeLayout(False)
    CType(Me.DataGridView_Owner, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ContextMenuStrip_Delete_Owner.ResumeLayout(False)
    Me.GroupBox_All.ResumeLayout(False)
    Me.GroupBox_All.PerformLayout()
    Me.GroupBox_All_Owner.ResumeLayout(False)
    Me.GroupBox_All_Owner.PerformLayout()
    Me.GroupBox_All_Tenant.ResumeLayout(False)
    Me.GroupBox_All_Tenant.PerformLayout()
    Me.GroupBox_Tenant.ResumeLayout(False)
    Me.GroupBox_Tenant.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

End Class
