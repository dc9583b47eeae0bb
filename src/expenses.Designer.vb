<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class expenses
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(expenses))
        Me.DataGridView_Expenses = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStripExpenses = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RadioButton_Monthly_Electricity = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Monthly_Water = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Monthly_Security = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Bill_Payment_Others = New System.Windows.Forms.RadioButton()
        Me.Textbox_Transaction_Reference_Number = New System.Windows.Forms.TextBox()
        Me.Label_Transaction_Reference_Number = New System.Windows.Forms.Label()
        Me.Button_Expense = New System.Windows.Forms.Button()
        Me.Textbox_Amount = New System.Windows.Forms.TextBox()
        Me.Label_Amount = New System.Windows.Forms.Label()
        Me.Textbox_Transaction_Date = New System.Windows.Forms.TextBox()
        Me.Label_Transaction_Date = New System.Windows.Forms.Label()
        Me.Button_Random = New System.Windows.Forms.Button()
        Me.TextBoxSearch = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox_Transaction_Type = New System.Windows.Forms.TextBox()
        Me.Label_Select_Electricity_MY = New System.Windows.Forms.Label()
        Me.Label_Previous_Veco_Streetlights = New System.Windows.Forms.Label()
        Me.TextBox_Log = New System.Windows.Forms.TextBox()
        Me.Button_Delete = New System.Windows.Forms.Button()
        Me.GroupBox_Expenses = New System.Windows.Forms.GroupBox()
        Me.Label_Particulars = New System.Windows.Forms.Label()
        Me.RadioButton_Purchases = New System.Windows.Forms.RadioButton()
        Me.TextBox_Remarks = New System.Windows.Forms.TextBox()
        Me.RadioButton_Services = New System.Windows.Forms.RadioButton()
        Me.DateTimePicker_CableTV = New System.Windows.Forms.DateTimePicker()
        Me.Label_Select_CableTV_MY = New System.Windows.Forms.Label()
        Me.TextBox_Particulars = New System.Windows.Forms.TextBox()
        Me.RadioButton_Monthly_CableTV = New System.Windows.Forms.RadioButton()
        Me.DateTimePicker_Internet = New System.Windows.Forms.DateTimePicker()
        Me.RadioButton_Others = New System.Windows.Forms.RadioButton()
        Me.Label_Select_Internet_MY = New System.Windows.Forms.Label()
        Me.RadioButton_Monthly_Internet = New System.Windows.Forms.RadioButton()
        Me.DateTimePicker_Communication = New System.Windows.Forms.DateTimePicker()
        Me.Label_Select_Communication_MY = New System.Windows.Forms.Label()
        Me.Label_Remarks = New System.Windows.Forms.Label()
        Me.DateTimePicker_Security = New System.Windows.Forms.DateTimePicker()
        Me.Label_Select_Security_MY = New System.Windows.Forms.Label()
        Me.DateTimePicker_Water = New System.Windows.Forms.DateTimePicker()
        Me.Label_Select_Water_MY = New System.Windows.Forms.Label()
        Me.DateTimePicker_Electricity = New System.Windows.Forms.DateTimePicker()
        Me.RadioButton_Monthly_Communication = New System.Windows.Forms.RadioButton()
        Me.TextBox_KB_ID = New System.Windows.Forms.TextBox()
        Me.Label_help = New System.Windows.Forms.Label()
        Me.Label_To_Be_Deleted = New System.Windows.Forms.Label()
        Me.Button_Cancel_Delete = New System.Windows.Forms.Button()
        Me.GroupBox_Delete = New System.Windows.Forms.GroupBox()
        Me.Label_TRN_To_Be_Deleted = New System.Windows.Forms.Label()
        Me.Label_Particular_Delete = New System.Windows.Forms.Label()
        Me.Label_Particular_To_Be_Deleted = New System.Windows.Forms.Label()
        Me.Label_Transaction_Delete = New System.Windows.Forms.Label()
        Me.Label_Transaction_Type_To_Be_Deleted = New System.Windows.Forms.Label()
        Me.GroupBox_TRN = New System.Windows.Forms.GroupBox()
        Me.GroupBox_Button = New System.Windows.Forms.GroupBox()
        Me.Label_Search = New System.Windows.Forms.Label()
        Me.Button_Clear = New System.Windows.Forms.Button()
        Me.Button_Search = New System.Windows.Forms.Button()
        CType(Me.DataGridView_Expenses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStripExpenses.SuspendLayout()
        Me.GroupBox_Expenses.SuspendLayout()
        Me.GroupBox_Delete.SuspendLayout()
        Me.GroupBox_TRN.SuspendLayout()
        Me.GroupBox_Button.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView_Expenses
        '
        Me.DataGridView_Expenses.AllowUserToAddRows = False
        Me.DataGridView_Expenses.AllowUserToDeleteRows = False
        Me.DataGridView_Expenses.AllowUserToResizeColumns = False
        Me.DataGridView_Expenses.AllowUserToResizeRows = False
        Me.DataGridView_Expenses.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView_Expenses.BackgroundColor = System.Drawing.SystemColors.Info
        Me.DataGridView_Expenses.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Expenses.ContextMenuStrip = Me.ContextMenuStripExpenses
        Me.DataGridView_Expenses.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView_Expenses.Location = New System.Drawing.Point(516, 69)
        Me.DataGridView_Expenses.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView_Expenses.MultiSelect = False
        Me.DataGridView_Expenses.Name = "DataGridView_Expenses"
        Me.DataGridView_Expenses.RowHeadersVisible = False
        Me.DataGridView_Expenses.RowHeadersWidth = 50
        Me.DataGridView_Expenses.Size = New System.Drawing.Size(887, 705)
        Me.DataGridView_Expenses.TabIndex = 2
        '
        'ContextMenuStripExpenses
        '
        Me.ContextMenuStripExpenses.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStripExpenses.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteToolStripMenuItem})
        Me.ContextMenuStripExpenses.Name = "ContextMenuStrip1"
        Me.ContextMenuStripExpenses.Size = New System.Drawing.Size(181, 28)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(180, 24)
        Me.DeleteToolStripMenuItem.Text = "Delete Expense"
        '
        'RadioButton_Monthly_Electricity
        '
        Me.RadioButton_Monthly_Electricity.AutoSize = True
        Me.RadioButton_Monthly_Electricity.Location = New System.Drawing.Point(16, 36)
        Me.RadioButton_Monthly_Electricity.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Monthly_Electricity.Name = "RadioButton_Monthly_Electricity"
        Me.RadioButton_Monthly_Electricity.Size = New System.Drawing.Size(219, 20)
        Me.RadioButton_Monthly_Electricity.TabIndex = 0
        Me.RadioButton_Monthly_Electricity.Text = "Monthly Bill Payment (Electricity)"
        Me.RadioButton_Monthly_Electricity.UseVisualStyleBackColor = True
        '
        'RadioButton_Monthly_Water
        '
        Me.RadioButton_Monthly_Water.AutoSize = True
        Me.RadioButton_Monthly_Water.Location = New System.Drawing.Point(16, 107)
        Me.RadioButton_Monthly_Water.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Monthly_Water.Name = "RadioButton_Monthly_Water"
        Me.RadioButton_Monthly_Water.Size = New System.Drawing.Size(198, 20)
        Me.RadioButton_Monthly_Water.TabIndex = 1
        Me.RadioButton_Monthly_Water.Text = "Monthly Bill Payment (Water)"
        Me.RadioButton_Monthly_Water.UseVisualStyleBackColor = True
        '
        'RadioButton_Monthly_Security
        '
        Me.RadioButton_Monthly_Security.AutoSize = True
        Me.RadioButton_Monthly_Security.Location = New System.Drawing.Point(16, 182)
        Me.RadioButton_Monthly_Security.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Monthly_Security.Name = "RadioButton_Monthly_Security"
        Me.RadioButton_Monthly_Security.Size = New System.Drawing.Size(210, 20)
        Me.RadioButton_Monthly_Security.TabIndex = 2
        Me.RadioButton_Monthly_Security.Text = "Monthly Bill Payment (Security)"
        Me.RadioButton_Monthly_Security.UseVisualStyleBackColor = True
        '
        'RadioButton_Bill_Payment_Others
        '
        Me.RadioButton_Bill_Payment_Others.AutoSize = True
        Me.RadioButton_Bill_Payment_Others.Location = New System.Drawing.Point(16, 572)
        Me.RadioButton_Bill_Payment_Others.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Bill_Payment_Others.Name = "RadioButton_Bill_Payment_Others"
        Me.RadioButton_Bill_Payment_Others.Size = New System.Drawing.Size(152, 20)
        Me.RadioButton_Bill_Payment_Others.TabIndex = 7
        Me.RadioButton_Bill_Payment_Others.TabStop = True
        Me.RadioButton_Bill_Payment_Others.Text = "Bill Payment (Others)"
        Me.RadioButton_Bill_Payment_Others.UseVisualStyleBackColor = True
        '
        'Textbox_Transaction_Reference_Number
        '
        Me.Textbox_Transaction_Reference_Number.Enabled = False
        Me.Textbox_Transaction_Reference_Number.ForeColor = System.Drawing.Color.Black
        Me.Textbox_Transaction_Reference_Number.Location = New System.Drawing.Point(233, 12)
        Me.Textbox_Transaction_Reference_Number.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Transaction_Reference_Number.Name = "Textbox_Transaction_Reference_Number"
        Me.Textbox_Transaction_Reference_Number.Size = New System.Drawing.Size(148, 22)
        Me.Textbox_Transaction_Reference_Number.TabIndex = 15
        '
        'Label_Transaction_Reference_Number
        '
        Me.Label_Transaction_Reference_Number.AutoSize = True
        Me.Label_Transaction_Reference_Number.Location = New System.Drawing.Point(16, 16)
        Me.Label_Transaction_Reference_Number.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Transaction_Reference_Number.Name = "Label_Transaction_Reference_Number"
        Me.Label_Transaction_Reference_Number.Size = New System.Drawing.Size(198, 16)
        Me.Label_Transaction_Reference_Number.TabIndex = 14
        Me.Label_Transaction_Reference_Number.Text = "Transaction Reference Number:"
        '
        'Button_Expense
        '
        Me.Button_Expense.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Expense.ForeColor = System.Drawing.Color.Green
        Me.Button_Expense.Location = New System.Drawing.Point(274, 14)
        Me.Button_Expense.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Expense.Name = "Button_Expense"
        Me.Button_Expense.Size = New System.Drawing.Size(154, 45)
        Me.Button_Expense.TabIndex = 26
        Me.Button_Expense.Text = "Expense"
        Me.Button_Expense.UseVisualStyleBackColor = True
        '
        'Textbox_Amount
        '
        Me.Textbox_Amount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Textbox_Amount.Location = New System.Drawing.Point(107, 25)
        Me.Textbox_Amount.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Amount.MaxLength = 9
        Me.Textbox_Amount.Name = "Textbox_Amount"
        Me.Textbox_Amount.Size = New System.Drawing.Size(159, 30)
        Me.Textbox_Amount.TabIndex = 25
        '
        'Label_Amount
        '
        Me.Label_Amount.AutoSize = True
        Me.Label_Amount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Amount.Location = New System.Drawing.Point(13, 32)
        Me.Label_Amount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Amount.Name = "Label_Amount"
        Me.Label_Amount.Size = New System.Drawing.Size(86, 25)
        Me.Label_Amount.TabIndex = 24
        Me.Label_Amount.Text = "Amount:"
        '
        'Textbox_Transaction_Date
        '
        Me.Textbox_Transaction_Date.Enabled = False
        Me.Textbox_Transaction_Date.ForeColor = System.Drawing.Color.Black
        Me.Textbox_Transaction_Date.Location = New System.Drawing.Point(233, 37)
        Me.Textbox_Transaction_Date.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Transaction_Date.Name = "Textbox_Transaction_Date"
        Me.Textbox_Transaction_Date.Size = New System.Drawing.Size(148, 22)
        Me.Textbox_Transaction_Date.TabIndex = 28
        '
        'Label_Transaction_Date
        '
        Me.Label_Transaction_Date.AutoSize = True
        Me.Label_Transaction_Date.Location = New System.Drawing.Point(16, 40)
        Me.Label_Transaction_Date.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Transaction_Date.Name = "Label_Transaction_Date"
        Me.Label_Transaction_Date.Size = New System.Drawing.Size(113, 16)
        Me.Label_Transaction_Date.TabIndex = 27
        Me.Label_Transaction_Date.Text = "Transaction Date:"
        '
        'Button_Random
        '
        Me.Button_Random.Location = New System.Drawing.Point(1084, 31)
        Me.Button_Random.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Random.Name = "Button_Random"
        Me.Button_Random.Size = New System.Drawing.Size(93, 28)
        Me.Button_Random.TabIndex = 33
        Me.Button_Random.Text = "Button_Random"
        Me.Button_Random.UseVisualStyleBackColor = True
        Me.Button_Random.Visible = False
        '
        'TextBoxSearch
        '
        Me.TextBoxSearch.BackColor = System.Drawing.SystemColors.Info
        Me.TextBoxSearch.Location = New System.Drawing.Point(517, 23)
        Me.TextBoxSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxSearch.Name = "TextBoxSearch"
        Me.TextBoxSearch.Size = New System.Drawing.Size(329, 22)
        Me.TextBoxSearch.TabIndex = 34
        '
        'Timer1
        '
        '
        'TextBox_Transaction_Type
        '
        Me.TextBox_Transaction_Type.Location = New System.Drawing.Point(1084, 5)
        Me.TextBox_Transaction_Type.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Transaction_Type.Name = "TextBox_Transaction_Type"
        Me.TextBox_Transaction_Type.Size = New System.Drawing.Size(60, 22)
        Me.TextBox_Transaction_Type.TabIndex = 38
        Me.TextBox_Transaction_Type.Visible = False
        '
        'Label_Select_Electricity_MY
        '
        Me.Label_Select_Electricity_MY.AutoSize = True
        Me.Label_Select_Electricity_MY.Location = New System.Drawing.Point(35, 64)
        Me.Label_Select_Electricity_MY.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Select_Electricity_MY.Name = "Label_Select_Electricity_MY"
        Me.Label_Select_Electricity_MY.Size = New System.Drawing.Size(161, 16)
        Me.Label_Select_Electricity_MY.TabIndex = 45
        Me.Label_Select_Electricity_MY.Text = "Select a month to be paid:"
        '
        'Label_Previous_Veco_Streetlights
        '
        Me.Label_Previous_Veco_Streetlights.AutoSize = True
        Me.Label_Previous_Veco_Streetlights.Location = New System.Drawing.Point(165, 147)
        Me.Label_Previous_Veco_Streetlights.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Previous_Veco_Streetlights.Name = "Label_Previous_Veco_Streetlights"
        Me.Label_Previous_Veco_Streetlights.Size = New System.Drawing.Size(0, 16)
        Me.Label_Previous_Veco_Streetlights.TabIndex = 48
        '
        'TextBox_Log
        '
        Me.TextBox_Log.Location = New System.Drawing.Point(1153, 5)
        Me.TextBox_Log.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Log.Name = "TextBox_Log"
        Me.TextBox_Log.Size = New System.Drawing.Size(60, 22)
        Me.TextBox_Log.TabIndex = 61
        Me.TextBox_Log.Visible = False
        '
        'Button_Delete
        '
        Me.Button_Delete.Location = New System.Drawing.Point(17, 265)
        Me.Button_Delete.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.Size = New System.Drawing.Size(100, 28)
        Me.Button_Delete.TabIndex = 63
        Me.Button_Delete.Text = "Delete"
        Me.Button_Delete.UseVisualStyleBackColor = True
        '
        'GroupBox_Expenses
        '
        Me.GroupBox_Expenses.BackColor = System.Drawing.SystemColors.Info
        Me.GroupBox_Expenses.Controls.Add(Me.Label_Particulars)
        Me.GroupBox_Expenses.Controls.Add(Me.RadioButton_Bill_Payment_Others)
        Me.GroupBox_Expenses.Controls.Add(Me.RadioButton_Purchases)
        Me.GroupBox_Expenses.Controls.Add(Me.TextBox_Remarks)
        Me.GroupBox_Expenses.Controls.Add(Me.RadioButton_Services)
        Me.GroupBox_Expenses.Controls.Add(Me.DateTimePicker_CableTV)
        Me.GroupBox_Expenses.Controls.Add(Me.Label_Select_CableTV_MY)
        Me.GroupBox_Expenses.Controls.Add(Me.TextBox_Particulars)
        Me.GroupBox_Expenses.Controls.Add(Me.RadioButton_Monthly_CableTV)
        Me.GroupBox_Expenses.Controls.Add(Me.DateTimePicker_Internet)
        Me.GroupBox_Expenses.Controls.Add(Me.RadioButton_Others)
        Me.GroupBox_Expenses.Controls.Add(Me.Label_Select_Internet_MY)
        Me.GroupBox_Expenses.Controls.Add(Me.RadioButton_Monthly_Internet)
        Me.GroupBox_Expenses.Controls.Add(Me.DateTimePicker_Communication)
        Me.GroupBox_Expenses.Controls.Add(Me.Label_Select_Communication_MY)
        Me.GroupBox_Expenses.Controls.Add(Me.Label_Remarks)
        Me.GroupBox_Expenses.Controls.Add(Me.DateTimePicker_Security)
        Me.GroupBox_Expenses.Controls.Add(Me.Label_Select_Security_MY)
        Me.GroupBox_Expenses.Controls.Add(Me.DateTimePicker_Water)
        Me.GroupBox_Expenses.Controls.Add(Me.Label_Select_Water_MY)
        Me.GroupBox_Expenses.Controls.Add(Me.DateTimePicker_Electricity)
        Me.GroupBox_Expenses.Controls.Add(Me.RadioButton_Monthly_Electricity)
        Me.GroupBox_Expenses.Controls.Add(Me.RadioButton_Monthly_Water)
        Me.GroupBox_Expenses.Controls.Add(Me.RadioButton_Monthly_Security)
        Me.GroupBox_Expenses.Controls.Add(Me.Label_Select_Electricity_MY)
        Me.GroupBox_Expenses.Controls.Add(Me.Label_Previous_Veco_Streetlights)
        Me.GroupBox_Expenses.Controls.Add(Me.RadioButton_Monthly_Communication)
        Me.GroupBox_Expenses.ForeColor = System.Drawing.Color.DarkBlue
        Me.GroupBox_Expenses.Location = New System.Drawing.Point(25, 73)
        Me.GroupBox_Expenses.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Expenses.Name = "GroupBox_Expenses"
        Me.GroupBox_Expenses.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_Expenses.Size = New System.Drawing.Size(468, 664)
        Me.GroupBox_Expenses.TabIndex = 64
        Me.GroupBox_Expenses.TabStop = False
        Me.GroupBox_Expenses.Text = "Select type of expenses below:"
        '
        'Label_Particulars
        '
        Me.Label_Particulars.AutoSize = True
        Me.Label_Particulars.ForeColor = System.Drawing.Color.Red
        Me.Label_Particulars.Location = New System.Drawing.Point(13, 602)
        Me.Label_Particulars.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Particulars.Name = "Label_Particulars"
        Me.Label_Particulars.Size = New System.Drawing.Size(65, 16)
        Me.Label_Particulars.TabIndex = 65
        Me.Label_Particulars.Text = "Remarks:"
        '
        'RadioButton_Purchases
        '
        Me.RadioButton_Purchases.AutoSize = True
        Me.RadioButton_Purchases.Location = New System.Drawing.Point(184, 572)
        Me.RadioButton_Purchases.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Purchases.Name = "RadioButton_Purchases"
        Me.RadioButton_Purchases.Size = New System.Drawing.Size(92, 20)
        Me.RadioButton_Purchases.TabIndex = 83
        Me.RadioButton_Purchases.TabStop = True
        Me.RadioButton_Purchases.Text = "Purchases"
        Me.RadioButton_Purchases.UseVisualStyleBackColor = True
        '
        'TextBox_Remarks
        '
        Me.TextBox_Remarks.Enabled = False
        Me.TextBox_Remarks.Location = New System.Drawing.Point(16, 495)
        Me.TextBox_Remarks.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Remarks.MaxLength = 1000
        Me.TextBox_Remarks.Name = "TextBox_Remarks"
        Me.TextBox_Remarks.Size = New System.Drawing.Size(434, 22)
        Me.TextBox_Remarks.TabIndex = 123
        '
        'RadioButton_Services
        '
        Me.RadioButton_Services.AutoSize = True
        Me.RadioButton_Services.Location = New System.Drawing.Point(289, 572)
        Me.RadioButton_Services.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Services.Name = "RadioButton_Services"
        Me.RadioButton_Services.Size = New System.Drawing.Size(81, 20)
        Me.RadioButton_Services.TabIndex = 84
        Me.RadioButton_Services.TabStop = True
        Me.RadioButton_Services.Text = "Services"
        Me.RadioButton_Services.UseVisualStyleBackColor = True
        '
        'DateTimePicker_CableTV
        '
        Me.DateTimePicker_CableTV.Enabled = False
        Me.DateTimePicker_CableTV.Location = New System.Drawing.Point(215, 442)
        Me.DateTimePicker_CableTV.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker_CableTV.Name = "DateTimePicker_CableTV"
        Me.DateTimePicker_CableTV.Size = New System.Drawing.Size(124, 22)
        Me.DateTimePicker_CableTV.TabIndex = 131
        '
        'Label_Select_CableTV_MY
        '
        Me.Label_Select_CableTV_MY.AutoSize = True
        Me.Label_Select_CableTV_MY.Location = New System.Drawing.Point(35, 447)
        Me.Label_Select_CableTV_MY.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Select_CableTV_MY.Name = "Label_Select_CableTV_MY"
        Me.Label_Select_CableTV_MY.Size = New System.Drawing.Size(161, 16)
        Me.Label_Select_CableTV_MY.TabIndex = 130
        Me.Label_Select_CableTV_MY.Text = "Select a month to be paid:"
        '
        'TextBox_Particulars
        '
        Me.TextBox_Particulars.Enabled = False
        Me.TextBox_Particulars.Location = New System.Drawing.Point(16, 622)
        Me.TextBox_Particulars.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Particulars.MaxLength = 1000
        Me.TextBox_Particulars.Name = "TextBox_Particulars"
        Me.TextBox_Particulars.Size = New System.Drawing.Size(434, 22)
        Me.TextBox_Particulars.TabIndex = 132
        '
        'RadioButton_Monthly_CableTV
        '
        Me.RadioButton_Monthly_CableTV.AutoSize = True
        Me.RadioButton_Monthly_CableTV.Location = New System.Drawing.Point(16, 414)
        Me.RadioButton_Monthly_CableTV.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Monthly_CableTV.Name = "RadioButton_Monthly_CableTV"
        Me.RadioButton_Monthly_CableTV.Size = New System.Drawing.Size(216, 20)
        Me.RadioButton_Monthly_CableTV.TabIndex = 129
        Me.RadioButton_Monthly_CableTV.Text = "Monthly Bill Payment (CableTV)"
        Me.RadioButton_Monthly_CableTV.UseVisualStyleBackColor = True
        '
        'DateTimePicker_Internet
        '
        Me.DateTimePicker_Internet.Enabled = False
        Me.DateTimePicker_Internet.Location = New System.Drawing.Point(215, 363)
        Me.DateTimePicker_Internet.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker_Internet.Name = "DateTimePicker_Internet"
        Me.DateTimePicker_Internet.Size = New System.Drawing.Size(124, 22)
        Me.DateTimePicker_Internet.TabIndex = 128
        '
        'RadioButton_Others
        '
        Me.RadioButton_Others.AutoSize = True
        Me.RadioButton_Others.Location = New System.Drawing.Point(385, 572)
        Me.RadioButton_Others.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Others.Name = "RadioButton_Others"
        Me.RadioButton_Others.Size = New System.Drawing.Size(67, 20)
        Me.RadioButton_Others.TabIndex = 86
        Me.RadioButton_Others.TabStop = True
        Me.RadioButton_Others.Text = "Others"
        Me.RadioButton_Others.UseVisualStyleBackColor = True
        '
        'Label_Select_Internet_MY
        '
        Me.Label_Select_Internet_MY.AutoSize = True
        Me.Label_Select_Internet_MY.Location = New System.Drawing.Point(35, 368)
        Me.Label_Select_Internet_MY.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Select_Internet_MY.Name = "Label_Select_Internet_MY"
        Me.Label_Select_Internet_MY.Size = New System.Drawing.Size(161, 16)
        Me.Label_Select_Internet_MY.TabIndex = 127
        Me.Label_Select_Internet_MY.Text = "Select a month to be paid:"
        '
        'RadioButton_Monthly_Internet
        '
        Me.RadioButton_Monthly_Internet.AutoSize = True
        Me.RadioButton_Monthly_Internet.Location = New System.Drawing.Point(16, 335)
        Me.RadioButton_Monthly_Internet.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Monthly_Internet.Name = "RadioButton_Monthly_Internet"
        Me.RadioButton_Monthly_Internet.Size = New System.Drawing.Size(205, 20)
        Me.RadioButton_Monthly_Internet.TabIndex = 126
        Me.RadioButton_Monthly_Internet.Text = "Monthly Bill Payment (Internet)"
        Me.RadioButton_Monthly_Internet.UseVisualStyleBackColor = True
        '
        'DateTimePicker_Communication
        '
        Me.DateTimePicker_Communication.Enabled = False
        Me.DateTimePicker_Communication.Location = New System.Drawing.Point(215, 286)
        Me.DateTimePicker_Communication.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker_Communication.Name = "DateTimePicker_Communication"
        Me.DateTimePicker_Communication.Size = New System.Drawing.Size(124, 22)
        Me.DateTimePicker_Communication.TabIndex = 125
        '
        'Label_Select_Communication_MY
        '
        Me.Label_Select_Communication_MY.AutoSize = True
        Me.Label_Select_Communication_MY.Location = New System.Drawing.Point(35, 291)
        Me.Label_Select_Communication_MY.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Select_Communication_MY.Name = "Label_Select_Communication_MY"
        Me.Label_Select_Communication_MY.Size = New System.Drawing.Size(161, 16)
        Me.Label_Select_Communication_MY.TabIndex = 124
        Me.Label_Select_Communication_MY.Text = "Select a month to be paid:"
        '
        'Label_Remarks
        '
        Me.Label_Remarks.AutoSize = True
        Me.Label_Remarks.ForeColor = System.Drawing.Color.Red
        Me.Label_Remarks.Location = New System.Drawing.Point(14, 475)
        Me.Label_Remarks.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Remarks.Name = "Label_Remarks"
        Me.Label_Remarks.Size = New System.Drawing.Size(65, 16)
        Me.Label_Remarks.TabIndex = 122
        Me.Label_Remarks.Text = "Remarks:"
        '
        'DateTimePicker_Security
        '
        Me.DateTimePicker_Security.Enabled = False
        Me.DateTimePicker_Security.Location = New System.Drawing.Point(215, 210)
        Me.DateTimePicker_Security.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker_Security.Name = "DateTimePicker_Security"
        Me.DateTimePicker_Security.Size = New System.Drawing.Size(124, 22)
        Me.DateTimePicker_Security.TabIndex = 85
        '
        'Label_Select_Security_MY
        '
        Me.Label_Select_Security_MY.AutoSize = True
        Me.Label_Select_Security_MY.Location = New System.Drawing.Point(35, 215)
        Me.Label_Select_Security_MY.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Select_Security_MY.Name = "Label_Select_Security_MY"
        Me.Label_Select_Security_MY.Size = New System.Drawing.Size(161, 16)
        Me.Label_Select_Security_MY.TabIndex = 73
        Me.Label_Select_Security_MY.Text = "Select a month to be paid:"
        '
        'DateTimePicker_Water
        '
        Me.DateTimePicker_Water.Enabled = False
        Me.DateTimePicker_Water.Location = New System.Drawing.Point(215, 129)
        Me.DateTimePicker_Water.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker_Water.Name = "DateTimePicker_Water"
        Me.DateTimePicker_Water.Size = New System.Drawing.Size(124, 22)
        Me.DateTimePicker_Water.TabIndex = 69
        '
        'Label_Select_Water_MY
        '
        Me.Label_Select_Water_MY.AutoSize = True
        Me.Label_Select_Water_MY.Location = New System.Drawing.Point(32, 137)
        Me.Label_Select_Water_MY.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Select_Water_MY.Name = "Label_Select_Water_MY"
        Me.Label_Select_Water_MY.Size = New System.Drawing.Size(161, 16)
        Me.Label_Select_Water_MY.TabIndex = 68
        Me.Label_Select_Water_MY.Text = "Select a month to be paid:"
        '
        'DateTimePicker_Electricity
        '
        Me.DateTimePicker_Electricity.Enabled = False
        Me.DateTimePicker_Electricity.Location = New System.Drawing.Point(215, 59)
        Me.DateTimePicker_Electricity.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker_Electricity.Name = "DateTimePicker_Electricity"
        Me.DateTimePicker_Electricity.Size = New System.Drawing.Size(124, 22)
        Me.DateTimePicker_Electricity.TabIndex = 65
        '
        'RadioButton_Monthly_Communication
        '
        Me.RadioButton_Monthly_Communication.AutoSize = True
        Me.RadioButton_Monthly_Communication.Location = New System.Drawing.Point(16, 258)
        Me.RadioButton_Monthly_Communication.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_Monthly_Communication.Name = "RadioButton_Monthly_Communication"
        Me.RadioButton_Monthly_Communication.Size = New System.Drawing.Size(254, 20)
        Me.RadioButton_Monthly_Communication.TabIndex = 123
        Me.RadioButton_Monthly_Communication.Text = "Monthly Bill Payment (Communication)"
        Me.RadioButton_Monthly_Communication.UseVisualStyleBackColor = True
        '
        'TextBox_KB_ID
        '
        Me.TextBox_KB_ID.Location = New System.Drawing.Point(1220, 7)
        Me.TextBox_KB_ID.Name = "TextBox_KB_ID"
        Me.TextBox_KB_ID.Size = New System.Drawing.Size(100, 22)
        Me.TextBox_KB_ID.TabIndex = 120
        Me.TextBox_KB_ID.Visible = False
        '
        'Label_help
        '
        Me.Label_help.AutoSize = True
        Me.Label_help.Location = New System.Drawing.Point(513, 780)
        Me.Label_help.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_help.Name = "Label_help"
        Me.Label_help.Size = New System.Drawing.Size(374, 16)
        Me.Label_help.TabIndex = 122
        Me.Label_help.Text = "Right-click anywhere in a ROW to access the dropdown menu."
        '
        'Label_To_Be_Deleted
        '
        Me.Label_To_Be_Deleted.AutoSize = True
        Me.Label_To_Be_Deleted.Location = New System.Drawing.Point(14, 38)
        Me.Label_To_Be_Deleted.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_To_Be_Deleted.Name = "Label_To_Be_Deleted"
        Me.Label_To_Be_Deleted.Size = New System.Drawing.Size(307, 16)
        Me.Label_To_Be_Deleted.TabIndex = 124
        Me.Label_To_Be_Deleted.Text = "Transaction Reference Number TO BE DELETED:"
        '
        'Button_Cancel_Delete
        '
        Me.Button_Cancel_Delete.Location = New System.Drawing.Point(221, 265)
        Me.Button_Cancel_Delete.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Cancel_Delete.Name = "Button_Cancel_Delete"
        Me.Button_Cancel_Delete.Size = New System.Drawing.Size(100, 28)
        Me.Button_Cancel_Delete.TabIndex = 125
        Me.Button_Cancel_Delete.Text = "Cancel"
        Me.Button_Cancel_Delete.UseVisualStyleBackColor = True
        '
        'GroupBox_Delete
        '
        Me.GroupBox_Delete.BackColor = System.Drawing.Color.MistyRose
        Me.GroupBox_Delete.Controls.Add(Me.Label_TRN_To_Be_Deleted)
        Me.GroupBox_Delete.Controls.Add(Me.Label_Particular_Delete)
        Me.GroupBox_Delete.Controls.Add(Me.Label_Particular_To_Be_Deleted)
        Me.GroupBox_Delete.Controls.Add(Me.Label_Transaction_Delete)
        Me.GroupBox_Delete.Controls.Add(Me.Label_Transaction_Type_To_Be_Deleted)
        Me.GroupBox_Delete.Controls.Add(Me.Button_Cancel_Delete)
        Me.GroupBox_Delete.Controls.Add(Me.Label_To_Be_Deleted)
        Me.GroupBox_Delete.Controls.Add(Me.Button_Delete)
        Me.GroupBox_Delete.Location = New System.Drawing.Point(79, 92)
        Me.GroupBox_Delete.Name = "GroupBox_Delete"
        Me.GroupBox_Delete.Size = New System.Drawing.Size(354, 309)
        Me.GroupBox_Delete.TabIndex = 126
        Me.GroupBox_Delete.TabStop = False
        Me.GroupBox_Delete.Text = "Warning! DELETE action can not be undone."
        Me.GroupBox_Delete.Visible = False
        '
        'Label_TRN_To_Be_Deleted
        '
        Me.Label_TRN_To_Be_Deleted.AutoSize = True
        Me.Label_TRN_To_Be_Deleted.ForeColor = System.Drawing.Color.Green
        Me.Label_TRN_To_Be_Deleted.Location = New System.Drawing.Point(14, 55)
        Me.Label_TRN_To_Be_Deleted.Name = "Label_TRN_To_Be_Deleted"
        Me.Label_TRN_To_Be_Deleted.Size = New System.Drawing.Size(36, 16)
        Me.Label_TRN_To_Be_Deleted.TabIndex = 130
        Me.Label_TRN_To_Be_Deleted.Text = "TRN"
        '
        'Label_Particular_Delete
        '
        Me.Label_Particular_Delete.AutoSize = True
        Me.Label_Particular_Delete.Location = New System.Drawing.Point(14, 180)
        Me.Label_Particular_Delete.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Particular_Delete.Name = "Label_Particular_Delete"
        Me.Label_Particular_Delete.Size = New System.Drawing.Size(73, 16)
        Me.Label_Particular_Delete.TabIndex = 129
        Me.Label_Particular_Delete.Text = "Particulars:"
        '
        'Label_Particular_To_Be_Deleted
        '
        Me.Label_Particular_To_Be_Deleted.AutoSize = True
        Me.Label_Particular_To_Be_Deleted.ForeColor = System.Drawing.Color.Green
        Me.Label_Particular_To_Be_Deleted.Location = New System.Drawing.Point(14, 197)
        Me.Label_Particular_To_Be_Deleted.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Particular_To_Be_Deleted.Name = "Label_Particular_To_Be_Deleted"
        Me.Label_Particular_To_Be_Deleted.Size = New System.Drawing.Size(70, 16)
        Me.Label_Particular_To_Be_Deleted.TabIndex = 128
        Me.Label_Particular_To_Be_Deleted.Text = "Particulars"
        '
        'Label_Transaction_Delete
        '
        Me.Label_Transaction_Delete.AutoSize = True
        Me.Label_Transaction_Delete.Location = New System.Drawing.Point(14, 111)
        Me.Label_Transaction_Delete.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Transaction_Delete.Name = "Label_Transaction_Delete"
        Me.Label_Transaction_Delete.Size = New System.Drawing.Size(116, 16)
        Me.Label_Transaction_Delete.TabIndex = 127
        Me.Label_Transaction_Delete.Text = "Transaction Type:"
        '
        'Label_Transaction_Type_To_Be_Deleted
        '
        Me.Label_Transaction_Type_To_Be_Deleted.AutoSize = True
        Me.Label_Transaction_Type_To_Be_Deleted.ForeColor = System.Drawing.Color.Green
        Me.Label_Transaction_Type_To_Be_Deleted.Location = New System.Drawing.Point(14, 127)
        Me.Label_Transaction_Type_To_Be_Deleted.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Transaction_Type_To_Be_Deleted.Name = "Label_Transaction_Type_To_Be_Deleted"
        Me.Label_Transaction_Type_To_Be_Deleted.Size = New System.Drawing.Size(113, 16)
        Me.Label_Transaction_Type_To_Be_Deleted.TabIndex = 126
        Me.Label_Transaction_Type_To_Be_Deleted.Text = "Transaction Type"
        '
        'GroupBox_TRN
        '
        Me.GroupBox_TRN.Controls.Add(Me.Label_Transaction_Reference_Number)
        Me.GroupBox_TRN.Controls.Add(Me.Textbox_Transaction_Reference_Number)
        Me.GroupBox_TRN.Controls.Add(Me.Label_Transaction_Date)
        Me.GroupBox_TRN.Controls.Add(Me.Textbox_Transaction_Date)
        Me.GroupBox_TRN.Location = New System.Drawing.Point(24, -3)
        Me.GroupBox_TRN.Name = "GroupBox_TRN"
        Me.GroupBox_TRN.Size = New System.Drawing.Size(393, 69)
        Me.GroupBox_TRN.TabIndex = 127
        Me.GroupBox_TRN.TabStop = False
        '
        'GroupBox_Button
        '
        Me.GroupBox_Button.Controls.Add(Me.Button_Expense)
        Me.GroupBox_Button.Controls.Add(Me.Label_Amount)
        Me.GroupBox_Button.Controls.Add(Me.Textbox_Amount)
        Me.GroupBox_Button.Location = New System.Drawing.Point(38, 744)
        Me.GroupBox_Button.Name = "GroupBox_Button"
        Me.GroupBox_Button.Size = New System.Drawing.Size(432, 64)
        Me.GroupBox_Button.TabIndex = 128
        Me.GroupBox_Button.TabStop = False
        '
        'Label_Search
        '
        Me.Label_Search.AutoSize = True
        Me.Label_Search.Location = New System.Drawing.Point(520, 49)
        Me.Label_Search.Name = "Label_Search"
        Me.Label_Search.Size = New System.Drawing.Size(316, 16)
        Me.Label_Search.TabIndex = 172
        Me.Label_Search.Text = "Search by TRANSACTION REFERENCE NUMBER"
        '
        'Button_Clear
        '
        Me.Button_Clear.Location = New System.Drawing.Point(938, 20)
        Me.Button_Clear.Name = "Button_Clear"
        Me.Button_Clear.Size = New System.Drawing.Size(75, 26)
        Me.Button_Clear.TabIndex = 171
        Me.Button_Clear.Text = "Clear"
        Me.Button_Clear.UseVisualStyleBackColor = True
        '
        'Button_Search
        '
        Me.Button_Search.Location = New System.Drawing.Point(857, 20)
        Me.Button_Search.Name = "Button_Search"
        Me.Button_Search.Size = New System.Drawing.Size(75, 26)
        Me.Button_Search.TabIndex = 170
        Me.Button_Search.Text = "Search"
        Me.Button_Search.UseVisualStyleBackColor = True
        '
        'expenses
        '
        Me.AcceptButton = Me.Button_Expense
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1422, 814)
        Me.Controls.Add(Me.Label_Search)
        Me.Controls.Add(Me.Button_Clear)
        Me.Controls.Add(Me.Button_Search)
        Me.Controls.Add(Me.GroupBox_Expenses)
        Me.Controls.Add(Me.GroupBox_Button)
        Me.Controls.Add(Me.GroupBox_TRN)
        Me.Controls.Add(Me.Label_help)
        Me.Controls.Add(Me.TextBox_KB_ID)
        Me.Controls.Add(Me.TextBox_Log)
        Me.Controls.Add(Me.TextBox_Transaction_Type)
        Me.Controls.Add(Me.TextBoxSearch)
        Me.Controls.Add(Me.Button_Random)
        Me.Controls.Add(Me.DataGridView_Expenses)
        Me.Controls.Add(Me.GroupBox_Delete)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "expenses"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AlbeLia® - Expenses"
        CType(Me.DataGridView_Expenses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStripExpenses.ResumeLayout(False)
        Me.GroupBox_Expenses.ResumeLayout(False)
        Me.GroupBox_Expenses.PerformLayout()
        Me.GroupBox_Delete.ResumeLayout(False)
        Me.GroupBox_Delete.PerformLayout()
        Me.GroupBox_TRN.ResumeLayout(False)
        Me.GroupBox_TRN.PerformLayout()
        Me.GroupBox_Button.ResumeLayout(False)
        Me.GroupBox_Button.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView_Expenses As System.Windows.Forms.DataGridView
    Friend WithEvents RadioButton_Monthly_Security As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Monthly_Water As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Monthly_Electricity As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Bill_Payment_Others As System.Windows.Forms.RadioButton
    Friend WithEvents Textbox_Transaction_Reference_Number As System.Windows.Forms.TextBox
    Friend WithEvents Label_Transaction_Reference_Number As System.Windows.Forms.Label
    Friend WithEvents Button_Expense As System.Windows.Forms.Button
    Friend WithEvents Textbox_Amount As System.Windows.Forms.TextBox
    Friend WithEvents Label_Amount As System.Windows.Forms.Label
    Friend WithEvents Textbox_Transaction_Date As System.Windows.Forms.TextBox
    Friend WithEvents Label_Transaction_Date As System.Windows.Forms.Label
    Friend WithEvents Button_Random As System.Windows.Forms.Button
    Friend WithEvents TextBoxSearch As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TextBox_Transaction_Type As System.Windows.Forms.TextBox
    Friend WithEvents Label_Select_Electricity_MY As System.Windows.Forms.Label
    Friend WithEvents Label_Previous_Veco_Streetlights As System.Windows.Forms.Label
    Friend WithEvents TextBox_Log As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuStripExpenses As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button_Delete As System.Windows.Forms.Button
    Friend WithEvents GroupBox_Expenses As System.Windows.Forms.GroupBox
    Friend WithEvents DateTimePicker_Electricity As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker_Water As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label_Select_Water_MY As System.Windows.Forms.Label
    Friend WithEvents Label_Select_Security_MY As System.Windows.Forms.Label
    Friend WithEvents Label_Particulars As System.Windows.Forms.Label
    Friend WithEvents TextBox_KB_ID As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton_Services As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Purchases As System.Windows.Forms.RadioButton
    Friend WithEvents DateTimePicker_Security As System.Windows.Forms.DateTimePicker
    Friend WithEvents RadioButton_Others As System.Windows.Forms.RadioButton
    Friend WithEvents Label_Remarks As System.Windows.Forms.Label
    Friend WithEvents Label_help As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker_CableTV As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label_Select_CableTV_MY As System.Windows.Forms.Label
    Friend WithEvents RadioButton_Monthly_CableTV As System.Windows.Forms.RadioButton
    Friend WithEvents DateTimePicker_Internet As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label_Select_Internet_MY As System.Windows.Forms.Label
    Friend WithEvents RadioButton_Monthly_Internet As System.Windows.Forms.RadioButton
    Friend WithEvents DateTimePicker_Communication As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label_Select_Communication_MY As System.Windows.Forms.Label
    Friend WithEvents RadioButton_Monthly_Communication As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox_Remarks As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Particulars As System.Windows.Forms.TextBox
    Friend WithEvents Label_To_Be_Deleted As System.Windows.Forms.Label
    Friend WithEvents Button_Cancel_Delete As System.Windows.Forms.Button
    Friend WithEvents GroupBox_Delete As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_TRN As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_Button As System.Windows.Forms.GroupBox
    Friend WithEvents Label_Transaction_Type_To_Be_Deleted As System.Windows.Forms.Label
    Friend WithEvents Label_Transaction_Delete As System.Windows.Forms.Label
    Friend WithEvents Label_Particular_Delete As System.Windows.Forms.Label
    Friend WithEvents Label_Particular_To_Be_Deleted As System.Windows.Forms.Label
    Friend WithEvents Label_TRN_To_Be_Deleted As System.Windows.Forms.Label
    Friend WithEvents Label_Search As System.Windows.Forms.Label
    Friend WithEvents Button_Clear As System.Windows.Forms.Button
    Friend WithEvents Button_Search As System.Windows.Forms.Button
End Class
