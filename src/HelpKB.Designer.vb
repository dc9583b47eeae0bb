<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class HelpKB
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Features")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Optional Transaction To Choose")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Introduction", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2})
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Getting Started")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Dashboard")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Add New Owner")
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Add New Tenant")
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Edit Owner")
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Delete Owner")
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("View All Owners", New System.Windows.Forms.TreeNode() {TreeNode9})
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Edit Tenant")
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Delete Tenant")
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("View All Tenants", New System.Windows.Forms.TreeNode() {TreeNode11, TreeNode12})
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Unit Management", New System.Windows.Forms.TreeNode() {TreeNode6, TreeNode7, TreeNode8, TreeNode10, TreeNode13})
        Dim TreeNode15 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Payment")
        Dim TreeNode16 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Delete Billing")
        Dim TreeNode17 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Billing", New System.Windows.Forms.TreeNode() {TreeNode16})
        Dim TreeNode18 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Statement Of Account")
        Dim TreeNode19 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Unit Transaction", New System.Windows.Forms.TreeNode() {TreeNode15, TreeNode17, TreeNode18})
        Dim TreeNode20 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Delete Expense")
        Dim TreeNode21 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Expenses", New System.Windows.Forms.TreeNode() {TreeNode20})
        Dim TreeNode22 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Delete Other Income")
        Dim TreeNode23 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Other Income", New System.Windows.Forms.TreeNode() {TreeNode22})
        Dim TreeNode24 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Generate Financial Report")
        Dim TreeNode25 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Generate All Transaction Records")
        Dim TreeNode26 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Financial Report", New System.Windows.Forms.TreeNode() {TreeNode24, TreeNode25})
        Dim TreeNode27 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Monthly Recurring Bills, Incentive")
        Dim TreeNode28 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Membership Fee Bill")
        Dim TreeNode29 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("New Tenant Fee Bill")
        Dim TreeNode30 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Vehicles for Pay Parking")
        Dim TreeNode31 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Billing Statement (to file)")
        Dim TreeNode32 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Statement of Account (to file)")
        Dim TreeNode33 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Billing Statement (to screen)")
        Dim TreeNode34 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Statement of Account (to screen) ")
        Dim TreeNode35 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Billing Statement (E-mail)")
        Dim TreeNode36 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Memorandum (E-mail)")
        Dim TreeNode37 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Owner Profile")
        Dim TreeNode38 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Tenant Profile")
        Dim TreeNode39 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Unit Owner-Tenant History")
        Dim TreeNode40 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Previous Water Meter Reading")
        Dim TreeNode41 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Previous Electricity Meter Reading")
        Dim TreeNode42 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Gross Expenses Summary")
        Dim TreeNode43 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Gross Income Summary")
        Dim TreeNode44 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("AlbeLia® Subscription History")
        Dim TreeNode45 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Officer Incentive History")
        Dim TreeNode46 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Total Cash Received")
        Dim TreeNode47 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Collection Summary")
        Dim TreeNode48 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Collectibles Summary")
        Dim TreeNode49 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Generate", New System.Windows.Forms.TreeNode() {TreeNode27, TreeNode28, TreeNode29, TreeNode30, TreeNode31, TreeNode32, TreeNode33, TreeNode34, TreeNode35, TreeNode36, TreeNode37, TreeNode38, TreeNode39, TreeNode40, TreeNode41, TreeNode42, TreeNode43, TreeNode44, TreeNode45, TreeNode46, TreeNode47, TreeNode48})
        Dim TreeNode50 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Preferences")
        Dim TreeNode51 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Log")
        Dim TreeNode52 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Help")
        Me.Panel_Help = New System.Windows.Forms.Panel()
        Me.SplitContainer_Help = New System.Windows.Forms.SplitContainer()
        Me.DataGridViewHelp = New System.Windows.Forms.DataGridView()
        Me.TreeView_Help = New System.Windows.Forms.TreeView()
        Me.RichTextBox_Help = New System.Windows.Forms.RichTextBox()
        Me.Button_Save_Help = New System.Windows.Forms.Button()
        Me.Label_node = New System.Windows.Forms.Label()
        Me.TextBoxSearch = New System.Windows.Forms.TextBox()
        Me.Button_Search_Help = New System.Windows.Forms.Button()
        Me.Button_Clear_Help = New System.Windows.Forms.Button()
        Me.Panel_Help.SuspendLayout()
        CType(Me.SplitContainer_Help, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer_Help.Panel1.SuspendLayout()
        Me.SplitContainer_Help.Panel2.SuspendLayout()
        Me.SplitContainer_Help.SuspendLayout()
        CType(Me.DataGridViewHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel_Help
        '
        Me.Panel_Help.Controls.Add(Me.SplitContainer_Help)
        Me.Panel_Help.Location = New System.Drawing.Point(12, 48)
        Me.Panel_Help.Name = "Panel_Help"
        Me.Panel_Help.Size = New System.Drawing.Size(1218, 672)
        Me.Panel_Help.TabIndex = 1
        '
        'SplitContainer_Help
        '
        Me.SplitContainer_Help.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer_Help.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer_Help.Name = "SplitContainer_Help"
        '
        'SplitContainer_Help.Panel1
        '
        Me.SplitContainer_Help.Panel1.Controls.Add(Me.DataGridViewHelp)
        Me.SplitContainer_Help.Panel1.Controls.Add(Me.TreeView_Help)
        '
        'SplitContainer_Help.Panel2
        '
        Me.SplitContainer_Help.Panel2.Controls.Add(Me.RichTextBox_Help)
        Me.SplitContainer_Help.Size = New System.Drawing.Size(1218, 672)
        Me.SplitContainer_Help.SplitterDistance = 300
        Me.SplitContainer_Help.TabIndex = 0
        '
        'DataGridViewHelp
        '
        Me.DataGridViewHelp.AllowUserToAddRows = False
        Me.DataGridViewHelp.AllowUserToDeleteRows = False
        Me.DataGridViewHelp.AllowUserToResizeColumns = False
        Me.DataGridViewHelp.AllowUserToResizeRows = False
        Me.DataGridViewHelp.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridViewHelp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewHelp.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridViewHelp.Location = New System.Drawing.Point(0, -5)
        Me.DataGridViewHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridViewHelp.MultiSelect = False
        Me.DataGridViewHelp.Name = "DataGridViewHelp"
        Me.DataGridViewHelp.RowHeadersVisible = False
        Me.DataGridViewHelp.RowHeadersWidth = 50
        Me.DataGridViewHelp.Size = New System.Drawing.Size(396, 677)
        Me.DataGridViewHelp.TabIndex = 54
        Me.DataGridViewHelp.Visible = False
        '
        'TreeView_Help
        '
        Me.TreeView_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.TreeView_Help.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView_Help.Location = New System.Drawing.Point(0, 0)
        Me.TreeView_Help.Name = "TreeView_Help"
        TreeNode1.Name = "Node_Features"
        TreeNode1.Text = "Features"
        TreeNode2.Name = "Node_Optional"
        TreeNode2.Text = "Optional Transaction To Choose"
        TreeNode3.Checked = True
        TreeNode3.Name = "Node_Introduction"
        TreeNode3.Text = "Introduction"
        TreeNode4.Name = "Node_Getting_Started"
        TreeNode4.Text = "Getting Started"
        TreeNode5.Name = "Node_Dashboard"
        TreeNode5.Text = "Dashboard"
        TreeNode6.Name = "Node_Add_New_Owner"
        TreeNode6.Text = "Add New Owner"
        TreeNode7.Name = "Node_Add_New_Tenant"
        TreeNode7.Text = "Add New Tenant"
        TreeNode8.Name = "Node_Edit_Owner"
        TreeNode8.Text = "Edit Owner"
        TreeNode9.Name = "Node_Delete_Owner"
        TreeNode9.Text = "Delete Owner"
        TreeNode10.Checked = True
        TreeNode10.Name = "Node_View_All_Owners"
        TreeNode10.Text = "View All Owners"
        TreeNode11.Name = "Node_Edit_Tenant"
        TreeNode11.Text = "Edit Tenant"
        TreeNode12.Name = "Node_Delete_Tenant"
        TreeNode12.Text = "Delete Tenant"
        TreeNode13.Checked = True
        TreeNode13.Name = "Node_View_All_Tenants"
        TreeNode13.Text = "View All Tenants"
        TreeNode14.Checked = True
        TreeNode14.Name = "Node_Unit_Management"
        TreeNode14.Text = "Unit Management"
        TreeNode15.Name = "Node_Payment"
        TreeNode15.Text = "Payment"
        TreeNode16.Name = "Node_Delete_Billing"
        TreeNode16.Text = "Delete Billing"
        TreeNode17.Name = "Node_Billing"
        TreeNode17.Text = "Billing"
        TreeNode18.Name = "Node_Statement_Of_Account"
        TreeNode18.Text = "Statement Of Account"
        TreeNode19.Name = "Node_Unit_Transaction"
        TreeNode19.Text = "Unit Transaction"
        TreeNode20.Name = "Node_Delete_Expense"
        TreeNode20.Text = "Delete Expense"
        TreeNode21.Name = "Node_Expenses"
        TreeNode21.Text = "Expenses"
        TreeNode22.Name = "Node_Delete_Other_Income"
        TreeNode22.Text = "Delete Other Income"
        TreeNode23.Name = "Node_Other_Income"
        TreeNode23.Text = "Other Income"
        TreeNode24.Name = "Node_Generate_Financial_Report"
        TreeNode24.Text = "Generate Financial Report"
        TreeNode25.Name = "Node_Generate_All_Transaction"
        TreeNode25.Text = "Generate All Transaction Records"
        TreeNode26.Name = "Node_Financial_Report"
        TreeNode26.Text = "Financial Report"
        TreeNode27.Name = "Node_Monthly"
        TreeNode27.Text = "Monthly Recurring Bills, Incentive"
        TreeNode28.Name = "Node_Membership"
        TreeNode28.Text = "Membership Fee Bill"
        TreeNode29.Name = "Node_New"
        TreeNode29.Text = "New Tenant Fee Bill"
        TreeNode30.Name = "Node_Vehicles"
        TreeNode30.Text = "Vehicles for Pay Parking"
        TreeNode31.Name = "Node_Billing_File"
        TreeNode31.Text = "Billing Statement (to file)"
        TreeNode32.Name = "Node_Statement_File"
        TreeNode32.Text = "Statement of Account (to file)"
        TreeNode33.Name = "Node_Billing_Screen"
        TreeNode33.Text = "Billing Statement (to screen)"
        TreeNode34.Name = "Node_Statement_Screen"
        TreeNode34.Text = "Statement of Account (to screen) "
        TreeNode35.Name = "Node_Billing_Email"
        TreeNode35.Text = "Billing Statement (E-mail)"
        TreeNode36.Name = "Node_Memo"
        TreeNode36.Text = "Memorandum (E-mail)"
        TreeNode37.Name = "Node_Owner"
        TreeNode37.Text = "Owner Profile"
        TreeNode38.Name = "Node_Tenant"
        TreeNode38.Text = "Tenant Profile"
        TreeNode39.Name = "Node_Owner_Tenant"
        TreeNode39.Text = "Unit Owner-Tenant History"
        TreeNode40.Name = "Node_Water"
        TreeNode40.Text = "Previous Water Meter Reading"
        TreeNode41.Name = "Node_Electricity"
        TreeNode41.Text = "Previous Electricity Meter Reading"
        TreeNode42.Name = "Node_Generate_Expenses"
        TreeNode42.Text = "Gross Expenses Summary"
        TreeNode43.Name = "Node_Income"
        TreeNode43.Text = "Gross Income Summary"
        TreeNode44.Name = "Node_Subscription"
        TreeNode44.Text = "AlbeLia® Subscription History"
        TreeNode45.Name = "Node_Officer"
        TreeNode45.Text = "Officer Incentive History"
        TreeNode46.Name = "Node_Cash"
        TreeNode46.Text = "Total Cash Received"
        TreeNode47.Name = "Node_Collection"
        TreeNode47.Text = "Collection Summary"
        TreeNode48.Name = "Node_Collectibles"
        TreeNode48.Text = "Collectibles Summary"
        TreeNode49.Name = "Node_Generate"
        TreeNode49.Text = "Generate"
        TreeNode50.Name = "Node_Preferences"
        TreeNode50.Text = "Preferences"
        TreeNode51.Name = "Node_Log"
        TreeNode51.Text = "Log"
        TreeNode52.Name = "Node_Help"
        TreeNode52.Text = "Help"
        Me.TreeView_Help.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode3, TreeNode4, TreeNode5, TreeNode14, TreeNode19, TreeNode21, TreeNode23, TreeNode26, TreeNode49, TreeNode50, TreeNode51, TreeNode52})
        Me.TreeView_Help.Size = New System.Drawing.Size(300, 672)
        Me.TreeView_Help.TabIndex = 2
        '
        'RichTextBox_Help
        '
        Me.RichTextBox_Help.Cursor = System.Windows.Forms.Cursors.Help
        Me.RichTextBox_Help.DetectUrls = False
        Me.RichTextBox_Help.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox_Help.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox_Help.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox_Help.Name = "RichTextBox_Help"
        Me.RichTextBox_Help.Size = New System.Drawing.Size(914, 672)
        Me.RichTextBox_Help.TabIndex = 1
        Me.RichTextBox_Help.Text = ""
        '
        'Button_Save_Help
        '
        Me.Button_Save_Help.Location = New System.Drawing.Point(1160, 3)
        Me.Button_Save_Help.Name = "Button_Save_Help"
        Me.Button_Save_Help.Size = New System.Drawing.Size(76, 23)
        Me.Button_Save_Help.TabIndex = 2
        Me.Button_Save_Help.Text = "Save Help"
        Me.Button_Save_Help.UseVisualStyleBackColor = True
        Me.Button_Save_Help.Visible = False
        '
        'Label_node
        '
        Me.Label_node.AutoSize = True
        Me.Label_node.Location = New System.Drawing.Point(1157, 29)
        Me.Label_node.Name = "Label_node"
        Me.Label_node.Size = New System.Drawing.Size(79, 16)
        Me.Label_node.TabIndex = 3
        Me.Label_node.Text = "Label_node"
        Me.Label_node.Visible = False
        '
        'TextBoxSearch
        '
        Me.TextBoxSearch.Location = New System.Drawing.Point(12, 13)
        Me.TextBoxSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxSearch.MaxLength = 1000
        Me.TextBoxSearch.Name = "TextBoxSearch"
        Me.TextBoxSearch.Size = New System.Drawing.Size(698, 22)
        Me.TextBoxSearch.TabIndex = 52
        '
        'Button_Search_Help
        '
        Me.Button_Search_Help.Enabled = False
        Me.Button_Search_Help.Location = New System.Drawing.Point(728, 10)
        Me.Button_Search_Help.Name = "Button_Search_Help"
        Me.Button_Search_Help.Size = New System.Drawing.Size(75, 29)
        Me.Button_Search_Help.TabIndex = 53
        Me.Button_Search_Help.Text = "Search"
        Me.Button_Search_Help.UseVisualStyleBackColor = True
        '
        'Button_Clear_Help
        '
        Me.Button_Clear_Help.Location = New System.Drawing.Point(809, 10)
        Me.Button_Clear_Help.Name = "Button_Clear_Help"
        Me.Button_Clear_Help.Size = New System.Drawing.Size(75, 29)
        Me.Button_Clear_Help.TabIndex = 54
        Me.Button_Clear_Help.Text = "Clear"
        Me.Button_Clear_Help.UseVisualStyleBackColor = True
        '
        'HelpKB
        '
        Me.AcceptButton = Me.Button_Search_Help
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1242, 732)
        Me.Controls.Add(Me.Button_Clear_Help)
        Me.Controls.Add(Me.Button_Search_Help)
        Me.Controls.Add(Me.TextBoxSearch)
        Me.Controls.Add(Me.Label_node)
        Me.Controls.Add(Me.Button_Save_Help)
        Me.Controls.Add(Me.Panel_Help)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.ImeMode = System.Windows.Forms.ImeMode.Close
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "HelpKB"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Help (AlbeLia®)"
        Me.TopMost = True
        Me.Panel_Help.ResumeLayout(False)
        Me.SplitContainer_Help.Panel1.ResumeLayout(False)
        Me.SplitContainer_Help.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer_Help, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_Help.ResumeLayout(False)
        CType(Me.DataGridViewHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel_Help As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer_Help As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeView_Help As System.Windows.Forms.TreeView
    Friend WithEvents RichTextBox_Help As System.Windows.Forms.RichTextBox
    Friend WithEvents Button_Save_Help As Button
    Friend WithEvents Label_node As Label
    Friend WithEvents TextBoxSearch As TextBox
    Friend WithEvents DataGridViewHelp As DataGridView
    Friend WithEvents Button_Search_Help As Button
    Friend WithEvents Button_Clear_Help As Button
End Class
