<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class unittransaction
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(unittransaction))
        Me.DataGridView_Unit_Transaction = New System.Windows.Forms.DataGridView()
        Me.Unit_Transaction_MenuStripEditor = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PaymentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BillingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SOAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextBoxSearch = New System.Windows.Forms.TextBox()
        Me.TextBox_Log = New System.Windows.Forms.TextBox()
        Me.Button_Refresh = New System.Windows.Forms.Button()
        Me.CheckBoxSearchbyLastName = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSearchbyAccountNumber = New System.Windows.Forms.CheckBox()
        Me.Button_Random_AN = New System.Windows.Forms.Button()
        Me.Textbox_Random_Account_Number = New System.Windows.Forms.TextBox()
        Me.Textbox_Transaction_Reference_Number = New System.Windows.Forms.TextBox()
        Me.Button_Random = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckBox_Include_Past_Owner = New System.Windows.Forms.CheckBox()
        Me.Button_Search = New System.Windows.Forms.Button()
        Me.Button_Clear = New System.Windows.Forms.Button()
        CType(Me.DataGridView_Unit_Transaction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Unit_Transaction_MenuStripEditor.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView_Unit_Transaction
        '
        Me.DataGridView_Unit_Transaction.AllowUserToAddRows = False
        Me.DataGridView_Unit_Transaction.AllowUserToDeleteRows = False
        Me.DataGridView_Unit_Transaction.AllowUserToResizeColumns = False
        Me.DataGridView_Unit_Transaction.AllowUserToResizeRows = False
        Me.DataGridView_Unit_Transaction.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView_Unit_Transaction.BackgroundColor = System.Drawing.SystemColors.Info
        Me.DataGridView_Unit_Transaction.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Unit_Transaction.ContextMenuStrip = Me.Unit_Transaction_MenuStripEditor
        Me.DataGridView_Unit_Transaction.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView_Unit_Transaction.Location = New System.Drawing.Point(30, 90)
        Me.DataGridView_Unit_Transaction.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView_Unit_Transaction.MultiSelect = False
        Me.DataGridView_Unit_Transaction.Name = "DataGridView_Unit_Transaction"
        Me.DataGridView_Unit_Transaction.RowHeadersVisible = False
        Me.DataGridView_Unit_Transaction.RowHeadersWidth = 50
        Me.DataGridView_Unit_Transaction.Size = New System.Drawing.Size(1058, 693)
        Me.DataGridView_Unit_Transaction.TabIndex = 0
        '
        'Unit_Transaction_MenuStripEditor
        '
        Me.Unit_Transaction_MenuStripEditor.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.Unit_Transaction_MenuStripEditor.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PaymentToolStripMenuItem, Me.BillingToolStripMenuItem, Me.SOAToolStripMenuItem})
        Me.Unit_Transaction_MenuStripEditor.Name = "ContextMenuStripEditor"
        Me.Unit_Transaction_MenuStripEditor.Size = New System.Drawing.Size(225, 76)
        '
        'PaymentToolStripMenuItem
        '
        Me.PaymentToolStripMenuItem.Name = "PaymentToolStripMenuItem"
        Me.PaymentToolStripMenuItem.Size = New System.Drawing.Size(224, 24)
        Me.PaymentToolStripMenuItem.Text = "Payment"
        '
        'BillingToolStripMenuItem
        '
        Me.BillingToolStripMenuItem.Name = "BillingToolStripMenuItem"
        Me.BillingToolStripMenuItem.Size = New System.Drawing.Size(224, 24)
        Me.BillingToolStripMenuItem.Text = "Billing"
        '
        'SOAToolStripMenuItem
        '
        Me.SOAToolStripMenuItem.Name = "SOAToolStripMenuItem"
        Me.SOAToolStripMenuItem.Size = New System.Drawing.Size(224, 24)
        Me.SOAToolStripMenuItem.Text = "Statement Of Account"
        '
        'TextBoxSearch
        '
        Me.TextBoxSearch.BackColor = System.Drawing.SystemColors.Info
        Me.TextBoxSearch.Location = New System.Drawing.Point(32, 15)
        Me.TextBoxSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxSearch.Name = "TextBoxSearch"
        Me.TextBoxSearch.Size = New System.Drawing.Size(347, 22)
        Me.TextBoxSearch.TabIndex = 1
        '
        'TextBox_Log
        '
        Me.TextBox_Log.Location = New System.Drawing.Point(988, 13)
        Me.TextBox_Log.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Log.Multiline = True
        Me.TextBox_Log.Name = "TextBox_Log"
        Me.TextBox_Log.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Log.Size = New System.Drawing.Size(100, 21)
        Me.TextBox_Log.TabIndex = 45
        Me.TextBox_Log.Visible = False
        '
        'Button_Refresh
        '
        Me.Button_Refresh.Location = New System.Drawing.Point(883, 786)
        Me.Button_Refresh.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Refresh.Name = "Button_Refresh"
        Me.Button_Refresh.Size = New System.Drawing.Size(23, 28)
        Me.Button_Refresh.TabIndex = 15
        Me.Button_Refresh.Text = "Refresh"
        Me.Button_Refresh.UseVisualStyleBackColor = True
        Me.Button_Refresh.Visible = False
        '
        'CheckBoxSearchbyLastName
        '
        Me.CheckBoxSearchbyLastName.AutoSize = True
        Me.CheckBoxSearchbyLastName.Location = New System.Drawing.Point(32, 43)
        Me.CheckBoxSearchbyLastName.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBoxSearchbyLastName.Name = "CheckBoxSearchbyLastName"
        Me.CheckBoxSearchbyLastName.Size = New System.Drawing.Size(166, 20)
        Me.CheckBoxSearchbyLastName.TabIndex = 18
        Me.CheckBoxSearchbyLastName.Text = "Search by LASTNAME"
        Me.CheckBoxSearchbyLastName.UseVisualStyleBackColor = True
        '
        'CheckBoxSearchbyAccountNumber
        '
        Me.CheckBoxSearchbyAccountNumber.AutoSize = True
        Me.CheckBoxSearchbyAccountNumber.Location = New System.Drawing.Point(32, 66)
        Me.CheckBoxSearchbyAccountNumber.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBoxSearchbyAccountNumber.Name = "CheckBoxSearchbyAccountNumber"
        Me.CheckBoxSearchbyAccountNumber.Size = New System.Drawing.Size(221, 20)
        Me.CheckBoxSearchbyAccountNumber.TabIndex = 19
        Me.CheckBoxSearchbyAccountNumber.Text = "Search by ACCOUNT NUMBER"
        Me.CheckBoxSearchbyAccountNumber.UseVisualStyleBackColor = True
        '
        'Button_Random_AN
        '
        Me.Button_Random_AN.Location = New System.Drawing.Point(806, 785)
        Me.Button_Random_AN.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Random_AN.Name = "Button_Random_AN"
        Me.Button_Random_AN.Size = New System.Drawing.Size(69, 28)
        Me.Button_Random_AN.TabIndex = 24
        Me.Button_Random_AN.Text = "Button_Random_AN"
        Me.Button_Random_AN.UseVisualStyleBackColor = True
        Me.Button_Random_AN.Visible = False
        '
        'Textbox_Random_Account_Number
        '
        Me.Textbox_Random_Account_Number.Location = New System.Drawing.Point(779, 789)
        Me.Textbox_Random_Account_Number.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Random_Account_Number.Name = "Textbox_Random_Account_Number"
        Me.Textbox_Random_Account_Number.Size = New System.Drawing.Size(17, 22)
        Me.Textbox_Random_Account_Number.TabIndex = 25
        Me.Textbox_Random_Account_Number.Visible = False
        '
        'Textbox_Transaction_Reference_Number
        '
        Me.Textbox_Transaction_Reference_Number.Location = New System.Drawing.Point(914, 788)
        Me.Textbox_Transaction_Reference_Number.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Transaction_Reference_Number.Name = "Textbox_Transaction_Reference_Number"
        Me.Textbox_Transaction_Reference_Number.Size = New System.Drawing.Size(31, 22)
        Me.Textbox_Transaction_Reference_Number.TabIndex = 96
        Me.Textbox_Transaction_Reference_Number.Visible = False
        '
        'Button_Random
        '
        Me.Button_Random.Location = New System.Drawing.Point(722, 785)
        Me.Button_Random.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Random.Name = "Button_Random"
        Me.Button_Random.Size = New System.Drawing.Size(49, 28)
        Me.Button_Random.TabIndex = 97
        Me.Button_Random.Text = "Button_Random"
        Me.Button_Random.UseVisualStyleBackColor = True
        Me.Button_Random.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 788)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(374, 16)
        Me.Label1.TabIndex = 118
        Me.Label1.Text = "Right-click anywhere in a ROW to access the dropdown menu." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'CheckBox_Include_Past_Owner
        '
        Me.CheckBox_Include_Past_Owner.AutoSize = True
        Me.CheckBox_Include_Past_Owner.Location = New System.Drawing.Point(462, 787)
        Me.CheckBox_Include_Past_Owner.Name = "CheckBox_Include_Past_Owner"
        Me.CheckBox_Include_Past_Owner.Size = New System.Drawing.Size(201, 20)
        Me.CheckBox_Include_Past_Owner.TabIndex = 161
        Me.CheckBox_Include_Past_Owner.Text = "Include Past Owner Accounts"
        Me.CheckBox_Include_Past_Owner.UseVisualStyleBackColor = True
        '
        'Button_Search
        '
        Me.Button_Search.Location = New System.Drawing.Point(386, 12)
        Me.Button_Search.Name = "Button_Search"
        Me.Button_Search.Size = New System.Drawing.Size(75, 26)
        Me.Button_Search.TabIndex = 162
        Me.Button_Search.Text = "Search"
        Me.Button_Search.UseVisualStyleBackColor = True
        '
        'Button_Clear
        '
        Me.Button_Clear.Location = New System.Drawing.Point(467, 12)
        Me.Button_Clear.Name = "Button_Clear"
        Me.Button_Clear.Size = New System.Drawing.Size(75, 26)
        Me.Button_Clear.TabIndex = 163
        Me.Button_Clear.Text = "Clear"
        Me.Button_Clear.UseVisualStyleBackColor = True
        '
        'unittransaction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1101, 814)
        Me.Controls.Add(Me.Button_Clear)
        Me.Controls.Add(Me.Button_Search)
        Me.Controls.Add(Me.CheckBox_Include_Past_Owner)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button_Random)
        Me.Controls.Add(Me.Textbox_Transaction_Reference_Number)
        Me.Controls.Add(Me.TextBox_Log)
        Me.Controls.Add(Me.Textbox_Random_Account_Number)
        Me.Controls.Add(Me.Button_Random_AN)
        Me.Controls.Add(Me.CheckBoxSearchbyAccountNumber)
        Me.Controls.Add(Me.CheckBoxSearchbyLastName)
        Me.Controls.Add(Me.Button_Refresh)
        Me.Controls.Add(Me.TextBoxSearch)
        Me.Controls.Add(Me.DataGridView_Unit_Transaction)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "unittransaction"
        Me.Text = "AlbeLia® - Unit Transaction"
        CType(Me.DataGridView_Unit_Transaction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Unit_Transaction_MenuStripEditor.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView_Unit_Transaction As DataGridView
    Friend WithEvents TextBoxSearch As TextBox
    Friend WithEvents Button_Refresh As Button
    Friend WithEvents CheckBoxSearchbyLastName As CheckBox
    Friend WithEvents CheckBoxSearchbyAccountNumber As CheckBox
    Friend WithEvents Unit_Transaction_MenuStripEditor As ContextMenuStrip
    Friend WithEvents PaymentToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SOAToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BillingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Button_Random_AN As Button
    Friend WithEvents Textbox_Random_Account_Number As TextBox
    Friend WithEvents TextBox_Log As TextBox
    Friend WithEvents Textbox_Transaction_Reference_Number As TextBox
    Friend WithEvents Button_Random As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents CheckBox_Include_Past_Owner As CheckBox
    Friend WithEvents Button_Search As Button
    Friend WithEvents Button_Clear As Button
End Class
