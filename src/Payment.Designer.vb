<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Payment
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Payment))
        Me.DataGridViewPay = New System.Windows.Forms.DataGridView()
        Me.Label_Account_Number = New System.Windows.Forms.Label()
        Me.Label_Last_Name = New System.Windows.Forms.Label()
        Me.Label_First_Name = New System.Windows.Forms.Label()
        Me.Label_Transaction_Date = New System.Windows.Forms.Label()
        Me.Label_Transaction_Reference_Number = New System.Windows.Forms.Label()
        Me.Label_Remarks = New System.Windows.Forms.Label()
        Me.Label_Amount = New System.Windows.Forms.Label()
        Me.Textbox_Account_Number = New System.Windows.Forms.TextBox()
        Me.Textbox_Last_Name = New System.Windows.Forms.TextBox()
        Me.Textbox_First_Name = New System.Windows.Forms.TextBox()
        Me.Textbox_Transaction_Date = New System.Windows.Forms.TextBox()
        Me.Textbox_Transaction_Reference_Number = New System.Windows.Forms.TextBox()
        Me.Textbox_Amount_Selected = New System.Windows.Forms.TextBox()
        Me.Textbox_Remarks = New System.Windows.Forms.TextBox()
        Me.TextBoxSearch = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Button_Pay = New System.Windows.Forms.Button()
        Me.TextBox_Transaction_Type = New System.Windows.Forms.TextBox()
        Me.GroupBox_Checked_Listbox = New System.Windows.Forms.GroupBox()
        Me.Button_Compute = New System.Windows.Forms.Button()
        Me.CheckBox_CheckAll = New System.Windows.Forms.CheckBox()
        Me.Button_Paid = New System.Windows.Forms.Button()
        Me.Button_Random = New System.Windows.Forms.Button()
        Me.TextBox_Particulars = New System.Windows.Forms.TextBox()
        Me.TextBox_Log = New System.Windows.Forms.TextBox()
        Me.DateTimePickerLong = New System.Windows.Forms.DateTimePicker()
        Me.Label_Unit_Number = New System.Windows.Forms.Label()
        Me.Label_Unit = New System.Windows.Forms.Label()
        Me.TextBox_AOMI = New System.Windows.Forms.TextBox()
        Me.Label_AOMI = New System.Windows.Forms.Label()
        Me.TextBox_Advance_Payment = New System.Windows.Forms.TextBox()
        Me.Label_AP = New System.Windows.Forms.Label()
        Me.TextBox_Discount = New System.Windows.Forms.TextBox()
        Me.Label_Discount = New System.Windows.Forms.Label()
        Me.TextBox_Money = New System.Windows.Forms.TextBox()
        Me.Label_Money = New System.Windows.Forms.Label()
        Me.CheckBox_Discount = New System.Windows.Forms.CheckBox()
        Me.Button_Discount_Accept = New System.Windows.Forms.Button()
        Me.Button_Discount_Cancel = New System.Windows.Forms.Button()
        Me.Label_Search = New System.Windows.Forms.Label()
        Me.Button_Clear = New System.Windows.Forms.Button()
        Me.Button_Search = New System.Windows.Forms.Button()
        CType(Me.DataGridViewPay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridViewPay
        '
        Me.DataGridViewPay.AllowUserToAddRows = False
        Me.DataGridViewPay.AllowUserToDeleteRows = False
        Me.DataGridViewPay.AllowUserToResizeColumns = False
        Me.DataGridViewPay.AllowUserToResizeRows = False
        Me.DataGridViewPay.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridViewPay.BackgroundColor = System.Drawing.SystemColors.Info
        Me.DataGridViewPay.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewPay.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridViewPay.Location = New System.Drawing.Point(578, 92)
        Me.DataGridViewPay.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridViewPay.MultiSelect = False
        Me.DataGridViewPay.Name = "DataGridViewPay"
        Me.DataGridViewPay.RowHeadersVisible = False
        Me.DataGridViewPay.RowHeadersWidth = 50
        Me.DataGridViewPay.Size = New System.Drawing.Size(828, 709)
        Me.DataGridViewPay.TabIndex = 1
        '
        'Label_Account_Number
        '
        Me.Label_Account_Number.AutoSize = True
        Me.Label_Account_Number.Location = New System.Drawing.Point(12, 116)
        Me.Label_Account_Number.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Account_Number.Name = "Label_Account_Number"
        Me.Label_Account_Number.Size = New System.Drawing.Size(106, 16)
        Me.Label_Account_Number.TabIndex = 2
        Me.Label_Account_Number.Text = "Account Number"
        '
        'Label_Last_Name
        '
        Me.Label_Last_Name.AutoSize = True
        Me.Label_Last_Name.Location = New System.Drawing.Point(49, 144)
        Me.Label_Last_Name.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Last_Name.Name = "Label_Last_Name"
        Me.Label_Last_Name.Size = New System.Drawing.Size(72, 16)
        Me.Label_Last_Name.TabIndex = 3
        Me.Label_Last_Name.Text = "Last Name"
        '
        'Label_First_Name
        '
        Me.Label_First_Name.AutoSize = True
        Me.Label_First_Name.Location = New System.Drawing.Point(51, 172)
        Me.Label_First_Name.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_First_Name.Name = "Label_First_Name"
        Me.Label_First_Name.Size = New System.Drawing.Size(72, 16)
        Me.Label_First_Name.TabIndex = 4
        Me.Label_First_Name.Text = "First Name"
        '
        'Label_Transaction_Date
        '
        Me.Label_Transaction_Date.AutoSize = True
        Me.Label_Transaction_Date.Location = New System.Drawing.Point(11, 87)
        Me.Label_Transaction_Date.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Transaction_Date.Name = "Label_Transaction_Date"
        Me.Label_Transaction_Date.Size = New System.Drawing.Size(110, 16)
        Me.Label_Transaction_Date.TabIndex = 5
        Me.Label_Transaction_Date.Text = "Transaction Date"
        '
        'Label_Transaction_Reference_Number
        '
        Me.Label_Transaction_Reference_Number.AutoSize = True
        Me.Label_Transaction_Reference_Number.Location = New System.Drawing.Point(11, 60)
        Me.Label_Transaction_Reference_Number.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Transaction_Reference_Number.Name = "Label_Transaction_Reference_Number"
        Me.Label_Transaction_Reference_Number.Size = New System.Drawing.Size(195, 16)
        Me.Label_Transaction_Reference_Number.TabIndex = 6
        Me.Label_Transaction_Reference_Number.Text = "Transaction Reference Number"
        '
        'Label_Remarks
        '
        Me.Label_Remarks.AutoSize = True
        Me.Label_Remarks.Location = New System.Drawing.Point(10, 668)
        Me.Label_Remarks.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Remarks.Name = "Label_Remarks"
        Me.Label_Remarks.Size = New System.Drawing.Size(65, 16)
        Me.Label_Remarks.TabIndex = 7
        Me.Label_Remarks.Text = "Remarks:"
        Me.Label_Remarks.Visible = False
        '
        'Label_Amount
        '
        Me.Label_Amount.AutoSize = True
        Me.Label_Amount.ForeColor = System.Drawing.Color.Green
        Me.Label_Amount.Location = New System.Drawing.Point(44, 550)
        Me.Label_Amount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Amount.Name = "Label_Amount"
        Me.Label_Amount.Size = New System.Drawing.Size(227, 16)
        Me.Label_Amount.TabIndex = 8
        Me.Label_Amount.Text = "Total Amount Of Selected Unpaid Bill"
        Me.Label_Amount.Visible = False
        '
        'Textbox_Account_Number
        '
        Me.Textbox_Account_Number.Enabled = False
        Me.Textbox_Account_Number.Location = New System.Drawing.Point(128, 111)
        Me.Textbox_Account_Number.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Account_Number.Name = "Textbox_Account_Number"
        Me.Textbox_Account_Number.Size = New System.Drawing.Size(217, 22)
        Me.Textbox_Account_Number.TabIndex = 9
        '
        'Textbox_Last_Name
        '
        Me.Textbox_Last_Name.Enabled = False
        Me.Textbox_Last_Name.Location = New System.Drawing.Point(128, 139)
        Me.Textbox_Last_Name.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Last_Name.Name = "Textbox_Last_Name"
        Me.Textbox_Last_Name.Size = New System.Drawing.Size(217, 22)
        Me.Textbox_Last_Name.TabIndex = 10
        '
        'Textbox_First_Name
        '
        Me.Textbox_First_Name.Enabled = False
        Me.Textbox_First_Name.Location = New System.Drawing.Point(128, 168)
        Me.Textbox_First_Name.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_First_Name.Name = "Textbox_First_Name"
        Me.Textbox_First_Name.Size = New System.Drawing.Size(217, 22)
        Me.Textbox_First_Name.TabIndex = 11
        '
        'Textbox_Transaction_Date
        '
        Me.Textbox_Transaction_Date.Enabled = False
        Me.Textbox_Transaction_Date.Location = New System.Drawing.Point(128, 83)
        Me.Textbox_Transaction_Date.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Transaction_Date.Name = "Textbox_Transaction_Date"
        Me.Textbox_Transaction_Date.Size = New System.Drawing.Size(217, 22)
        Me.Textbox_Transaction_Date.TabIndex = 12
        '
        'Textbox_Transaction_Reference_Number
        '
        Me.Textbox_Transaction_Reference_Number.Enabled = False
        Me.Textbox_Transaction_Reference_Number.Location = New System.Drawing.Point(217, 55)
        Me.Textbox_Transaction_Reference_Number.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Transaction_Reference_Number.Name = "Textbox_Transaction_Reference_Number"
        Me.Textbox_Transaction_Reference_Number.Size = New System.Drawing.Size(128, 22)
        Me.Textbox_Transaction_Reference_Number.TabIndex = 13
        '
        'Textbox_Amount_Selected
        '
        Me.Textbox_Amount_Selected.Enabled = False
        Me.Textbox_Amount_Selected.Location = New System.Drawing.Point(280, 546)
        Me.Textbox_Amount_Selected.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Amount_Selected.Name = "Textbox_Amount_Selected"
        Me.Textbox_Amount_Selected.Size = New System.Drawing.Size(182, 22)
        Me.Textbox_Amount_Selected.TabIndex = 14
        Me.Textbox_Amount_Selected.Visible = False
        '
        'Textbox_Remarks
        '
        Me.Textbox_Remarks.BackColor = System.Drawing.SystemColors.Info
        Me.Textbox_Remarks.Location = New System.Drawing.Point(14, 687)
        Me.Textbox_Remarks.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Remarks.Name = "Textbox_Remarks"
        Me.Textbox_Remarks.Size = New System.Drawing.Size(518, 22)
        Me.Textbox_Remarks.TabIndex = 15
        Me.Textbox_Remarks.Visible = False
        '
        'TextBoxSearch
        '
        Me.TextBoxSearch.BackColor = System.Drawing.SystemColors.Info
        Me.TextBoxSearch.Location = New System.Drawing.Point(578, 45)
        Me.TextBoxSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxSearch.Name = "TextBoxSearch"
        Me.TextBoxSearch.Size = New System.Drawing.Size(327, 22)
        Me.TextBoxSearch.TabIndex = 20
        '
        'Timer1
        '
        '
        'Button_Pay
        '
        Me.Button_Pay.Enabled = False
        Me.Button_Pay.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Pay.ForeColor = System.Drawing.Color.Green
        Me.Button_Pay.Location = New System.Drawing.Point(284, 757)
        Me.Button_Pay.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Pay.Name = "Button_Pay"
        Me.Button_Pay.Size = New System.Drawing.Size(195, 44)
        Me.Button_Pay.TabIndex = 23
        Me.Button_Pay.Text = "Pay"
        Me.Button_Pay.UseVisualStyleBackColor = True
        Me.Button_Pay.Visible = False
        '
        'TextBox_Transaction_Type
        '
        Me.TextBox_Transaction_Type.Location = New System.Drawing.Point(919, 15)
        Me.TextBox_Transaction_Type.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Transaction_Type.Name = "TextBox_Transaction_Type"
        Me.TextBox_Transaction_Type.Size = New System.Drawing.Size(60, 22)
        Me.TextBox_Transaction_Type.TabIndex = 28
        Me.TextBox_Transaction_Type.Visible = False
        '
        'GroupBox_Checked_Listbox
        '
        Me.GroupBox_Checked_Listbox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox_Checked_Listbox.AutoSize = True
        Me.GroupBox_Checked_Listbox.BackColor = System.Drawing.SystemColors.Info
        Me.GroupBox_Checked_Listbox.Location = New System.Drawing.Point(12, 224)
        Me.GroupBox_Checked_Listbox.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Checked_Listbox.Name = "GroupBox_Checked_Listbox"
        Me.GroupBox_Checked_Listbox.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Checked_Listbox.Size = New System.Drawing.Size(520, 223)
        Me.GroupBox_Checked_Listbox.TabIndex = 29
        Me.GroupBox_Checked_Listbox.TabStop = False
        Me.GroupBox_Checked_Listbox.Text = "Unpaid Bills"
        '
        'Button_Compute
        '
        Me.Button_Compute.Location = New System.Drawing.Point(12, 507)
        Me.Button_Compute.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Compute.Name = "Button_Compute"
        Me.Button_Compute.Size = New System.Drawing.Size(100, 28)
        Me.Button_Compute.TabIndex = 30
        Me.Button_Compute.Text = "Compute"
        Me.Button_Compute.UseVisualStyleBackColor = True
        Me.Button_Compute.Visible = False
        '
        'CheckBox_CheckAll
        '
        Me.CheckBox_CheckAll.AutoSize = True
        Me.CheckBox_CheckAll.Location = New System.Drawing.Point(13, 473)
        Me.CheckBox_CheckAll.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox_CheckAll.Name = "CheckBox_CheckAll"
        Me.CheckBox_CheckAll.Size = New System.Drawing.Size(85, 20)
        Me.CheckBox_CheckAll.TabIndex = 31
        Me.CheckBox_CheckAll.Text = "Check All"
        Me.CheckBox_CheckAll.UseVisualStyleBackColor = True
        '
        'Button_Paid
        '
        Me.Button_Paid.Location = New System.Drawing.Point(1151, 13)
        Me.Button_Paid.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Paid.Name = "Button_Paid"
        Me.Button_Paid.Size = New System.Drawing.Size(81, 28)
        Me.Button_Paid.TabIndex = 32
        Me.Button_Paid.Text = "Paid"
        Me.Button_Paid.UseVisualStyleBackColor = True
        Me.Button_Paid.Visible = False
        '
        'Button_Random
        '
        Me.Button_Random.Location = New System.Drawing.Point(1258, 11)
        Me.Button_Random.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Random.Name = "Button_Random"
        Me.Button_Random.Size = New System.Drawing.Size(125, 28)
        Me.Button_Random.TabIndex = 33
        Me.Button_Random.Text = "Button_Random"
        Me.Button_Random.UseVisualStyleBackColor = True
        Me.Button_Random.Visible = False
        '
        'TextBox_Particulars
        '
        Me.TextBox_Particulars.Location = New System.Drawing.Point(1057, 15)
        Me.TextBox_Particulars.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Particulars.Multiline = True
        Me.TextBox_Particulars.Name = "TextBox_Particulars"
        Me.TextBox_Particulars.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Particulars.Size = New System.Drawing.Size(63, 24)
        Me.TextBox_Particulars.TabIndex = 34
        Me.TextBox_Particulars.Visible = False
        '
        'TextBox_Log
        '
        Me.TextBox_Log.Location = New System.Drawing.Point(988, 15)
        Me.TextBox_Log.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Log.Name = "TextBox_Log"
        Me.TextBox_Log.Size = New System.Drawing.Size(60, 22)
        Me.TextBox_Log.TabIndex = 35
        Me.TextBox_Log.Visible = False
        '
        'DateTimePickerLong
        '
        Me.DateTimePickerLong.Location = New System.Drawing.Point(644, 15)
        Me.DateTimePickerLong.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePickerLong.Name = "DateTimePickerLong"
        Me.DateTimePickerLong.Size = New System.Drawing.Size(265, 22)
        Me.DateTimePickerLong.TabIndex = 36
        Me.DateTimePickerLong.Visible = False
        '
        'Label_Unit_Number
        '
        Me.Label_Unit_Number.AutoSize = True
        Me.Label_Unit_Number.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Unit_Number.Location = New System.Drawing.Point(159, 12)
        Me.Label_Unit_Number.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Unit_Number.Name = "Label_Unit_Number"
        Me.Label_Unit_Number.Size = New System.Drawing.Size(0, 25)
        Me.Label_Unit_Number.TabIndex = 53
        '
        'Label_Unit
        '
        Me.Label_Unit.AutoSize = True
        Me.Label_Unit.Location = New System.Drawing.Point(35, 17)
        Me.Label_Unit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Unit.Name = "Label_Unit"
        Me.Label_Unit.Size = New System.Drawing.Size(84, 16)
        Me.Label_Unit.TabIndex = 52
        Me.Label_Unit.Text = "Unit Number:"
        '
        'TextBox_AOMI
        '
        Me.TextBox_AOMI.Enabled = False
        Me.TextBox_AOMI.Location = New System.Drawing.Point(280, 606)
        Me.TextBox_AOMI.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_AOMI.Name = "TextBox_AOMI"
        Me.TextBox_AOMI.Size = New System.Drawing.Size(183, 22)
        Me.TextBox_AOMI.TabIndex = 124
        Me.TextBox_AOMI.Visible = False
        '
        'Label_AOMI
        '
        Me.Label_AOMI.AutoSize = True
        Me.Label_AOMI.ForeColor = System.Drawing.Color.Red
        Me.Label_AOMI.Location = New System.Drawing.Point(12, 610)
        Me.Label_AOMI.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_AOMI.Name = "Label_AOMI"
        Me.Label_AOMI.Size = New System.Drawing.Size(247, 16)
        Me.Label_AOMI.TabIndex = 123
        Me.Label_AOMI.Text = "LESS: Unused Officer Monthly Incentives"
        Me.Label_AOMI.Visible = False
        '
        'TextBox_Advance_Payment
        '
        Me.TextBox_Advance_Payment.Enabled = False
        Me.TextBox_Advance_Payment.Location = New System.Drawing.Point(280, 576)
        Me.TextBox_Advance_Payment.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Advance_Payment.Name = "TextBox_Advance_Payment"
        Me.TextBox_Advance_Payment.Size = New System.Drawing.Size(183, 22)
        Me.TextBox_Advance_Payment.TabIndex = 122
        Me.TextBox_Advance_Payment.Visible = False
        '
        'Label_AP
        '
        Me.Label_AP.AutoSize = True
        Me.Label_AP.ForeColor = System.Drawing.Color.Red
        Me.Label_AP.Location = New System.Drawing.Point(113, 580)
        Me.Label_AP.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_AP.Name = "Label_AP"
        Me.Label_AP.Size = New System.Drawing.Size(157, 16)
        Me.Label_AP.TabIndex = 121
        Me.Label_AP.Text = "LESS: Advance Payment"
        Me.Label_AP.Visible = False
        '
        'TextBox_Discount
        '
        Me.TextBox_Discount.Enabled = False
        Me.TextBox_Discount.Location = New System.Drawing.Point(280, 637)
        Me.TextBox_Discount.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Discount.Name = "TextBox_Discount"
        Me.TextBox_Discount.Size = New System.Drawing.Size(101, 22)
        Me.TextBox_Discount.TabIndex = 126
        Me.TextBox_Discount.Visible = False
        '
        'Label_Discount
        '
        Me.Label_Discount.AutoSize = True
        Me.Label_Discount.ForeColor = System.Drawing.Color.Red
        Me.Label_Discount.Location = New System.Drawing.Point(173, 641)
        Me.Label_Discount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Discount.Name = "Label_Discount"
        Me.Label_Discount.Size = New System.Drawing.Size(99, 16)
        Me.Label_Discount.TabIndex = 125
        Me.Label_Discount.Text = "LESS: Discount"
        Me.Label_Discount.Visible = False
        '
        'TextBox_Money
        '
        Me.TextBox_Money.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_Money.Location = New System.Drawing.Point(81, 768)
        Me.TextBox_Money.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Money.Name = "TextBox_Money"
        Me.TextBox_Money.Size = New System.Drawing.Size(195, 30)
        Me.TextBox_Money.TabIndex = 127
        Me.TextBox_Money.Visible = False
        '
        'Label_Money
        '
        Me.Label_Money.AutoSize = True
        Me.Label_Money.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Money.ForeColor = System.Drawing.Color.Green
        Me.Label_Money.Location = New System.Drawing.Point(13, 733)
        Me.Label_Money.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Money.Name = "Label_Money"
        Me.Label_Money.Size = New System.Drawing.Size(58, 20)
        Me.Label_Money.TabIndex = 128
        Me.Label_Money.Text = "Money"
        Me.Label_Money.Visible = False
        '
        'CheckBox_Discount
        '
        Me.CheckBox_Discount.AutoSize = True
        Me.CheckBox_Discount.Location = New System.Drawing.Point(387, 641)
        Me.CheckBox_Discount.Name = "CheckBox_Discount"
        Me.CheckBox_Discount.Size = New System.Drawing.Size(163, 20)
        Me.CheckBox_Discount.TabIndex = 129
        Me.CheckBox_Discount.Text = "Enter Discount Amount"
        Me.CheckBox_Discount.UseVisualStyleBackColor = True
        Me.CheckBox_Discount.Visible = False
        '
        'Button_Discount_Accept
        '
        Me.Button_Discount_Accept.Location = New System.Drawing.Point(387, 635)
        Me.Button_Discount_Accept.Name = "Button_Discount_Accept"
        Me.Button_Discount_Accept.Size = New System.Drawing.Size(75, 26)
        Me.Button_Discount_Accept.TabIndex = 130
        Me.Button_Discount_Accept.Text = "Accept"
        Me.Button_Discount_Accept.UseVisualStyleBackColor = True
        Me.Button_Discount_Accept.Visible = False
        '
        'Button_Discount_Cancel
        '
        Me.Button_Discount_Cancel.Location = New System.Drawing.Point(468, 635)
        Me.Button_Discount_Cancel.Name = "Button_Discount_Cancel"
        Me.Button_Discount_Cancel.Size = New System.Drawing.Size(64, 26)
        Me.Button_Discount_Cancel.TabIndex = 131
        Me.Button_Discount_Cancel.Text = "Cancel"
        Me.Button_Discount_Cancel.UseVisualStyleBackColor = True
        Me.Button_Discount_Cancel.Visible = False
        '
        'Label_Search
        '
        Me.Label_Search.AutoSize = True
        Me.Label_Search.Location = New System.Drawing.Point(575, 72)
        Me.Label_Search.Name = "Label_Search"
        Me.Label_Search.Size = New System.Drawing.Size(316, 16)
        Me.Label_Search.TabIndex = 169
        Me.Label_Search.Text = "Search by TRANSACTION REFERENCE NUMBER"
        '
        'Button_Clear
        '
        Me.Button_Clear.Location = New System.Drawing.Point(993, 43)
        Me.Button_Clear.Name = "Button_Clear"
        Me.Button_Clear.Size = New System.Drawing.Size(75, 26)
        Me.Button_Clear.TabIndex = 168
        Me.Button_Clear.Text = "Clear"
        Me.Button_Clear.UseVisualStyleBackColor = True
        '
        'Button_Search
        '
        Me.Button_Search.Location = New System.Drawing.Point(912, 43)
        Me.Button_Search.Name = "Button_Search"
        Me.Button_Search.Size = New System.Drawing.Size(75, 26)
        Me.Button_Search.TabIndex = 167
        Me.Button_Search.Text = "Search"
        Me.Button_Search.UseVisualStyleBackColor = True
        '
        'Payment
        '
        Me.AcceptButton = Me.Button_Pay
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1419, 814)
        Me.Controls.Add(Me.Label_Search)
        Me.Controls.Add(Me.Button_Clear)
        Me.Controls.Add(Me.Button_Search)
        Me.Controls.Add(Me.Button_Discount_Cancel)
        Me.Controls.Add(Me.Button_Discount_Accept)
        Me.Controls.Add(Me.CheckBox_Discount)
        Me.Controls.Add(Me.Label_Money)
        Me.Controls.Add(Me.TextBox_Money)
        Me.Controls.Add(Me.TextBox_Discount)
        Me.Controls.Add(Me.Label_Discount)
        Me.Controls.Add(Me.TextBox_AOMI)
        Me.Controls.Add(Me.Label_AOMI)
        Me.Controls.Add(Me.TextBox_Advance_Payment)
        Me.Controls.Add(Me.Label_AP)
        Me.Controls.Add(Me.Label_Unit_Number)
        Me.Controls.Add(Me.Label_Unit)
        Me.Controls.Add(Me.DateTimePickerLong)
        Me.Controls.Add(Me.TextBox_Log)
        Me.Controls.Add(Me.TextBox_Particulars)
        Me.Controls.Add(Me.Button_Random)
        Me.Controls.Add(Me.Textbox_Account_Number)
        Me.Controls.Add(Me.Label_Account_Number)
        Me.Controls.Add(Me.Textbox_Transaction_Date)
        Me.Controls.Add(Me.Label_Transaction_Date)
        Me.Controls.Add(Me.Button_Paid)
        Me.Controls.Add(Me.CheckBox_CheckAll)
        Me.Controls.Add(Me.Button_Compute)
        Me.Controls.Add(Me.GroupBox_Checked_Listbox)
        Me.Controls.Add(Me.TextBox_Transaction_Type)
        Me.Controls.Add(Me.Button_Pay)
        Me.Controls.Add(Me.TextBoxSearch)
        Me.Controls.Add(Me.Textbox_Remarks)
        Me.Controls.Add(Me.Textbox_Amount_Selected)
        Me.Controls.Add(Me.Textbox_Transaction_Reference_Number)
        Me.Controls.Add(Me.Textbox_First_Name)
        Me.Controls.Add(Me.Textbox_Last_Name)
        Me.Controls.Add(Me.Label_Amount)
        Me.Controls.Add(Me.Label_Remarks)
        Me.Controls.Add(Me.Label_Transaction_Reference_Number)
        Me.Controls.Add(Me.Label_First_Name)
        Me.Controls.Add(Me.Label_Last_Name)
        Me.Controls.Add(Me.DataGridViewPay)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "Payment"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Unit Transaction (AlbeLia®) - Payment"
        CType(Me.DataGridViewPay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataGridViewPay As DataGridView
    Friend WithEvents Label_Account_Number As Label
    Friend WithEvents Label_Last_Name As Label
    Friend WithEvents Label_First_Name As Label
    Friend WithEvents Label_Transaction_Date As Label
    Friend WithEvents Label_Transaction_Reference_Number As Label
    Friend WithEvents Label_Remarks As Label
    Friend WithEvents Label_Amount As Label
    Friend WithEvents Textbox_Account_Number As TextBox
    Friend WithEvents Textbox_Last_Name As TextBox
    Friend WithEvents Textbox_First_Name As TextBox
    Friend WithEvents Textbox_Transaction_Date As TextBox
    Friend WithEvents Textbox_Transaction_Reference_Number As TextBox
    Friend WithEvents Textbox_Amount_Selected As TextBox
    Friend WithEvents Textbox_Remarks As TextBox
    Friend WithEvents TextBoxSearch As TextBox
    Friend WithEvents Timer1 As Timer
    Friend WithEvents Button_Pay As Button
    Friend WithEvents TextBox_Transaction_Type As TextBox
    Friend WithEvents GroupBox_Checked_Listbox As GroupBox
    Friend WithEvents Button_Compute As Button
    Friend WithEvents CheckBox_CheckAll As CheckBox
    Friend WithEvents Button_Paid As Button
    Friend WithEvents Button_Random As Button
    Friend WithEvents TextBox_Particulars As TextBox
    Friend WithEvents TextBox_Log As TextBox
    Friend WithEvents DateTimePickerLong As DateTimePicker
    Friend WithEvents Label_Unit_Number As Label
    Friend WithEvents Label_Unit As Label
    Friend WithEvents TextBox_AOMI As TextBox
    Friend WithEvents Label_AOMI As Label
    Friend WithEvents TextBox_Advance_Payment As TextBox
    Friend WithEvents Label_AP As Label
    Friend WithEvents TextBox_Discount As TextBox
    Friend WithEvents Label_Discount As Label
    Friend WithEvents TextBox_Money As TextBox
    Friend WithEvents Label_Money As Label
    Friend WithEvents CheckBox_Discount As CheckBox
    Friend WithEvents Button_Discount_Accept As Button
    Friend WithEvents Button_Discount_Cancel As Button
    Friend WithEvents Label_Search As Label
    Friend WithEvents Button_Clear As Button
    Friend WithEvents Button_Search As Button
End Class
