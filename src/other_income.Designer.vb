<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class other_income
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(other_income))
        Me.Button_Random = New System.Windows.Forms.Button()
        Me.Textbox_Transaction_Date = New System.Windows.Forms.TextBox()
        Me.Label_Transaction_Date = New System.Windows.Forms.Label()
        Me.Button_Delete = New System.Windows.Forms.Button()
        Me.Button_Income = New System.Windows.Forms.Button()
        Me.TextBoxSearch = New System.Windows.Forms.TextBox()
        Me.Textbox_Particulars = New System.Windows.Forms.TextBox()
        Me.Textbox_Amount = New System.Windows.Forms.TextBox()
        Me.Textbox_Transaction_Reference_Number = New System.Windows.Forms.TextBox()
        Me.Label_Amount = New System.Windows.Forms.Label()
        Me.Label_Remarks = New System.Windows.Forms.Label()
        Me.Label_Transaction_Reference_Number = New System.Windows.Forms.Label()
        Me.DataGridViewOtherIncome = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStripOtherIncome = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextBox_Log = New System.Windows.Forms.TextBox()
        Me.Label_help = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox_Delete = New System.Windows.Forms.GroupBox()
        Me.Label_TRN_To_Be_Deleted = New System.Windows.Forms.Label()
        Me.Label_Particular_Delete = New System.Windows.Forms.Label()
        Me.Label_Particular_To_Be_Deleted = New System.Windows.Forms.Label()
        Me.Label_Transaction_Delete = New System.Windows.Forms.Label()
        Me.Label_Transaction_Type_To_Be_Deleted = New System.Windows.Forms.Label()
        Me.Button_Cancel_Delete = New System.Windows.Forms.Button()
        Me.Label_To_Be_Deleted = New System.Windows.Forms.Label()
        Me.GroupBox_TRN = New System.Windows.Forms.GroupBox()
        Me.Label_Search = New System.Windows.Forms.Label()
        Me.Button_Clear = New System.Windows.Forms.Button()
        Me.Button_Search = New System.Windows.Forms.Button()
        Me.GroupBox_Amount = New System.Windows.Forms.GroupBox()
        CType(Me.DataGridViewOtherIncome, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStripOtherIncome.SuspendLayout()
        Me.GroupBox_Delete.SuspendLayout()
        Me.GroupBox_TRN.SuspendLayout()
        Me.GroupBox_Amount.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_Random
        '
        Me.Button_Random.Location = New System.Drawing.Point(13, 10)
        Me.Button_Random.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Random.Name = "Button_Random"
        Me.Button_Random.Size = New System.Drawing.Size(19, 28)
        Me.Button_Random.TabIndex = 49
        Me.Button_Random.Text = "Button_Random"
        Me.Button_Random.UseVisualStyleBackColor = True
        Me.Button_Random.Visible = False
        '
        'Textbox_Transaction_Date
        '
        Me.Textbox_Transaction_Date.Enabled = False
        Me.Textbox_Transaction_Date.Location = New System.Drawing.Point(221, 39)
        Me.Textbox_Transaction_Date.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Transaction_Date.Name = "Textbox_Transaction_Date"
        Me.Textbox_Transaction_Date.Size = New System.Drawing.Size(144, 22)
        Me.Textbox_Transaction_Date.TabIndex = 39
        '
        'Label_Transaction_Date
        '
        Me.Label_Transaction_Date.AutoSize = True
        Me.Label_Transaction_Date.Location = New System.Drawing.Point(12, 45)
        Me.Label_Transaction_Date.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Transaction_Date.Name = "Label_Transaction_Date"
        Me.Label_Transaction_Date.Size = New System.Drawing.Size(113, 16)
        Me.Label_Transaction_Date.TabIndex = 35
        Me.Label_Transaction_Date.Text = "Transaction Date:"
        '
        'Button_Delete
        '
        Me.Button_Delete.Location = New System.Drawing.Point(17, 136)
        Me.Button_Delete.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.Size = New System.Drawing.Size(81, 28)
        Me.Button_Delete.TabIndex = 47
        Me.Button_Delete.Text = "Delete"
        Me.Button_Delete.UseVisualStyleBackColor = True
        '
        'Button_Income
        '
        Me.Button_Income.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Income.ForeColor = System.Drawing.Color.Green
        Me.Button_Income.Location = New System.Drawing.Point(278, 83)
        Me.Button_Income.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Income.Name = "Button_Income"
        Me.Button_Income.Size = New System.Drawing.Size(121, 42)
        Me.Button_Income.TabIndex = 46
        Me.Button_Income.Text = "Income"
        Me.Button_Income.UseVisualStyleBackColor = True
        '
        'TextBoxSearch
        '
        Me.TextBoxSearch.BackColor = System.Drawing.SystemColors.Info
        Me.TextBoxSearch.Location = New System.Drawing.Point(15, 110)
        Me.TextBoxSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxSearch.MaxLength = 1000
        Me.TextBoxSearch.Name = "TextBoxSearch"
        Me.TextBoxSearch.Size = New System.Drawing.Size(333, 22)
        Me.TextBoxSearch.TabIndex = 43
        '
        'Textbox_Particulars
        '
        Me.Textbox_Particulars.BackColor = System.Drawing.SystemColors.Info
        Me.Textbox_Particulars.Location = New System.Drawing.Point(22, 40)
        Me.Textbox_Particulars.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Particulars.MaxLength = 1000
        Me.Textbox_Particulars.Name = "Textbox_Particulars"
        Me.Textbox_Particulars.Size = New System.Drawing.Size(773, 22)
        Me.Textbox_Particulars.TabIndex = 42
        '
        'Textbox_Amount
        '
        Me.Textbox_Amount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Textbox_Amount.Location = New System.Drawing.Point(120, 89)
        Me.Textbox_Amount.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Amount.MaxLength = 9
        Me.Textbox_Amount.Name = "Textbox_Amount"
        Me.Textbox_Amount.Size = New System.Drawing.Size(140, 30)
        Me.Textbox_Amount.TabIndex = 41
        '
        'Textbox_Transaction_Reference_Number
        '
        Me.Textbox_Transaction_Reference_Number.Enabled = False
        Me.Textbox_Transaction_Reference_Number.Location = New System.Drawing.Point(221, 15)
        Me.Textbox_Transaction_Reference_Number.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Transaction_Reference_Number.Name = "Textbox_Transaction_Reference_Number"
        Me.Textbox_Transaction_Reference_Number.Size = New System.Drawing.Size(144, 22)
        Me.Textbox_Transaction_Reference_Number.TabIndex = 40
        '
        'Label_Amount
        '
        Me.Label_Amount.AutoSize = True
        Me.Label_Amount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Amount.Location = New System.Drawing.Point(26, 92)
        Me.Label_Amount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Amount.Name = "Label_Amount"
        Me.Label_Amount.Size = New System.Drawing.Size(86, 25)
        Me.Label_Amount.TabIndex = 38
        Me.Label_Amount.Text = "Amount:"
        '
        'Label_Remarks
        '
        Me.Label_Remarks.AutoSize = True
        Me.Label_Remarks.ForeColor = System.Drawing.Color.Red
        Me.Label_Remarks.Location = New System.Drawing.Point(19, 20)
        Me.Label_Remarks.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Remarks.Name = "Label_Remarks"
        Me.Label_Remarks.Size = New System.Drawing.Size(73, 16)
        Me.Label_Remarks.TabIndex = 37
        Me.Label_Remarks.Text = "Particulars:"
        '
        'Label_Transaction_Reference_Number
        '
        Me.Label_Transaction_Reference_Number.AutoSize = True
        Me.Label_Transaction_Reference_Number.Location = New System.Drawing.Point(12, 21)
        Me.Label_Transaction_Reference_Number.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Transaction_Reference_Number.Name = "Label_Transaction_Reference_Number"
        Me.Label_Transaction_Reference_Number.Size = New System.Drawing.Size(198, 16)
        Me.Label_Transaction_Reference_Number.TabIndex = 36
        Me.Label_Transaction_Reference_Number.Text = "Transaction Reference Number:"
        '
        'DataGridViewOtherIncome
        '
        Me.DataGridViewOtherIncome.AllowUserToAddRows = False
        Me.DataGridViewOtherIncome.AllowUserToDeleteRows = False
        Me.DataGridViewOtherIncome.AllowUserToResizeColumns = False
        Me.DataGridViewOtherIncome.AllowUserToResizeRows = False
        Me.DataGridViewOtherIncome.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridViewOtherIncome.BackgroundColor = System.Drawing.SystemColors.Info
        Me.DataGridViewOtherIncome.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewOtherIncome.ContextMenuStrip = Me.ContextMenuStripOtherIncome
        Me.DataGridViewOtherIncome.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridViewOtherIncome.Location = New System.Drawing.Point(57, 192)
        Me.DataGridViewOtherIncome.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridViewOtherIncome.MultiSelect = False
        Me.DataGridViewOtherIncome.Name = "DataGridViewOtherIncome"
        Me.DataGridViewOtherIncome.RowHeadersVisible = False
        Me.DataGridViewOtherIncome.RowHeadersWidth = 50
        Me.DataGridViewOtherIncome.Size = New System.Drawing.Size(809, 422)
        Me.DataGridViewOtherIncome.TabIndex = 34
        '
        'ContextMenuStripOtherIncome
        '
        Me.ContextMenuStripOtherIncome.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStripOtherIncome.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteToolStripMenuItem})
        Me.ContextMenuStripOtherIncome.Name = "ContextMenuStrip1"
        Me.ContextMenuStripOtherIncome.Size = New System.Drawing.Size(217, 28)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(216, 24)
        Me.DeleteToolStripMenuItem.Text = "Delete Other Income"
        '
        'TextBox_Log
        '
        Me.TextBox_Log.Location = New System.Drawing.Point(13, 46)
        Me.TextBox_Log.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Log.Name = "TextBox_Log"
        Me.TextBox_Log.Size = New System.Drawing.Size(19, 22)
        Me.TextBox_Log.TabIndex = 51
        Me.TextBox_Log.Visible = False
        '
        'Label_help
        '
        Me.Label_help.AutoSize = True
        Me.Label_help.Location = New System.Drawing.Point(53, 618)
        Me.Label_help.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_help.Name = "Label_help"
        Me.Label_help.Size = New System.Drawing.Size(374, 16)
        Me.Label_help.TabIndex = 121
        Me.Label_help.Text = "Right-click anywhere in a ROW to access the dropdown menu."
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
        Me.GroupBox_Delete.Location = New System.Drawing.Point(278, 6)
        Me.GroupBox_Delete.Name = "GroupBox_Delete"
        Me.GroupBox_Delete.Size = New System.Drawing.Size(402, 179)
        Me.GroupBox_Delete.TabIndex = 127
        Me.GroupBox_Delete.TabStop = False
        Me.GroupBox_Delete.Text = "Warning! DELETE action can not be undone."
        Me.GroupBox_Delete.Visible = False
        '
        'Label_TRN_To_Be_Deleted
        '
        Me.Label_TRN_To_Be_Deleted.AutoSize = True
        Me.Label_TRN_To_Be_Deleted.ForeColor = System.Drawing.Color.Green
        Me.Label_TRN_To_Be_Deleted.Location = New System.Drawing.Point(14, 42)
        Me.Label_TRN_To_Be_Deleted.Name = "Label_TRN_To_Be_Deleted"
        Me.Label_TRN_To_Be_Deleted.Size = New System.Drawing.Size(36, 16)
        Me.Label_TRN_To_Be_Deleted.TabIndex = 130
        Me.Label_TRN_To_Be_Deleted.Text = "TRN"
        '
        'Label_Particular_Delete
        '
        Me.Label_Particular_Delete.AutoSize = True
        Me.Label_Particular_Delete.Location = New System.Drawing.Point(14, 99)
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
        Me.Label_Particular_To_Be_Deleted.Location = New System.Drawing.Point(14, 116)
        Me.Label_Particular_To_Be_Deleted.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Particular_To_Be_Deleted.Name = "Label_Particular_To_Be_Deleted"
        Me.Label_Particular_To_Be_Deleted.Size = New System.Drawing.Size(70, 16)
        Me.Label_Particular_To_Be_Deleted.TabIndex = 128
        Me.Label_Particular_To_Be_Deleted.Text = "Particulars"
        '
        'Label_Transaction_Delete
        '
        Me.Label_Transaction_Delete.AutoSize = True
        Me.Label_Transaction_Delete.Location = New System.Drawing.Point(14, 61)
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
        Me.Label_Transaction_Type_To_Be_Deleted.Location = New System.Drawing.Point(14, 77)
        Me.Label_Transaction_Type_To_Be_Deleted.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Transaction_Type_To_Be_Deleted.Name = "Label_Transaction_Type_To_Be_Deleted"
        Me.Label_Transaction_Type_To_Be_Deleted.Size = New System.Drawing.Size(113, 16)
        Me.Label_Transaction_Type_To_Be_Deleted.TabIndex = 126
        Me.Label_Transaction_Type_To_Be_Deleted.Text = "Transaction Type"
        '
        'Button_Cancel_Delete
        '
        Me.Button_Cancel_Delete.Location = New System.Drawing.Point(285, 136)
        Me.Button_Cancel_Delete.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Cancel_Delete.Name = "Button_Cancel_Delete"
        Me.Button_Cancel_Delete.Size = New System.Drawing.Size(100, 28)
        Me.Button_Cancel_Delete.TabIndex = 125
        Me.Button_Cancel_Delete.Text = "Cancel"
        Me.Button_Cancel_Delete.UseVisualStyleBackColor = True
        '
        'Label_To_Be_Deleted
        '
        Me.Label_To_Be_Deleted.AutoSize = True
        Me.Label_To_Be_Deleted.Location = New System.Drawing.Point(14, 25)
        Me.Label_To_Be_Deleted.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_To_Be_Deleted.Name = "Label_To_Be_Deleted"
        Me.Label_To_Be_Deleted.Size = New System.Drawing.Size(307, 16)
        Me.Label_To_Be_Deleted.TabIndex = 124
        Me.Label_To_Be_Deleted.Text = "Transaction Reference Number TO BE DELETED:"
        '
        'GroupBox_TRN
        '
        Me.GroupBox_TRN.Controls.Add(Me.Label_Search)
        Me.GroupBox_TRN.Controls.Add(Me.Label_Transaction_Reference_Number)
        Me.GroupBox_TRN.Controls.Add(Me.Button_Clear)
        Me.GroupBox_TRN.Controls.Add(Me.Textbox_Transaction_Reference_Number)
        Me.GroupBox_TRN.Controls.Add(Me.Button_Search)
        Me.GroupBox_TRN.Controls.Add(Me.Label_Transaction_Date)
        Me.GroupBox_TRN.Controls.Add(Me.Textbox_Transaction_Date)
        Me.GroupBox_TRN.Controls.Add(Me.TextBoxSearch)
        Me.GroupBox_TRN.Location = New System.Drawing.Point(57, 27)
        Me.GroupBox_TRN.Name = "GroupBox_TRN"
        Me.GroupBox_TRN.Size = New System.Drawing.Size(529, 162)
        Me.GroupBox_TRN.TabIndex = 128
        Me.GroupBox_TRN.TabStop = False
        '
        'Label_Search
        '
        Me.Label_Search.AutoSize = True
        Me.Label_Search.Location = New System.Drawing.Point(16, 137)
        Me.Label_Search.Name = "Label_Search"
        Me.Label_Search.Size = New System.Drawing.Size(316, 16)
        Me.Label_Search.TabIndex = 175
        Me.Label_Search.Text = "Search by TRANSACTION REFERENCE NUMBER"
        '
        'Button_Clear
        '
        Me.Button_Clear.Location = New System.Drawing.Point(436, 108)
        Me.Button_Clear.Name = "Button_Clear"
        Me.Button_Clear.Size = New System.Drawing.Size(75, 26)
        Me.Button_Clear.TabIndex = 174
        Me.Button_Clear.Text = "Clear"
        Me.Button_Clear.UseVisualStyleBackColor = True
        '
        'Button_Search
        '
        Me.Button_Search.Location = New System.Drawing.Point(355, 108)
        Me.Button_Search.Name = "Button_Search"
        Me.Button_Search.Size = New System.Drawing.Size(75, 26)
        Me.Button_Search.TabIndex = 173
        Me.Button_Search.Text = "Search"
        Me.Button_Search.UseVisualStyleBackColor = True
        '
        'GroupBox_Amount
        '
        Me.GroupBox_Amount.Controls.Add(Me.Label_Remarks)
        Me.GroupBox_Amount.Controls.Add(Me.Label_Amount)
        Me.GroupBox_Amount.Controls.Add(Me.Textbox_Amount)
        Me.GroupBox_Amount.Controls.Add(Me.Textbox_Particulars)
        Me.GroupBox_Amount.Controls.Add(Me.Button_Income)
        Me.GroupBox_Amount.Location = New System.Drawing.Point(55, 663)
        Me.GroupBox_Amount.Name = "GroupBox_Amount"
        Me.GroupBox_Amount.Size = New System.Drawing.Size(811, 139)
        Me.GroupBox_Amount.TabIndex = 129
        Me.GroupBox_Amount.TabStop = False
        '
        'other_income
        '
        Me.AcceptButton = Me.Button_Income
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(916, 814)
        Me.Controls.Add(Me.GroupBox_Amount)
        Me.Controls.Add(Me.GroupBox_TRN)
        Me.Controls.Add(Me.GroupBox_Delete)
        Me.Controls.Add(Me.Label_help)
        Me.Controls.Add(Me.TextBox_Log)
        Me.Controls.Add(Me.Button_Random)
        Me.Controls.Add(Me.DataGridViewOtherIncome)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "other_income"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AlbeLia® - Other Income"
        CType(Me.DataGridViewOtherIncome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStripOtherIncome.ResumeLayout(False)
        Me.GroupBox_Delete.ResumeLayout(False)
        Me.GroupBox_Delete.PerformLayout()
        Me.GroupBox_TRN.ResumeLayout(False)
        Me.GroupBox_TRN.PerformLayout()
        Me.GroupBox_Amount.ResumeLayout(False)
        Me.GroupBox_Amount.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button_Random As Button
    Friend WithEvents Textbox_Transaction_Date As TextBox
    Friend WithEvents Label_Transaction_Date As Label
    Friend WithEvents Button_Delete As Button
    Friend WithEvents Button_Income As Button
    Friend WithEvents TextBoxSearch As TextBox
    Friend WithEvents Textbox_Particulars As TextBox
    Friend WithEvents Textbox_Amount As TextBox
    Friend WithEvents Textbox_Transaction_Reference_Number As TextBox
    Friend WithEvents Label_Amount As Label
    Friend WithEvents Label_Remarks As Label
    Friend WithEvents Label_Transaction_Reference_Number As Label
    Friend WithEvents DataGridViewOtherIncome As DataGridView
    Friend WithEvents TextBox_Log As TextBox
    Friend WithEvents ContextMenuStripOtherIncome As ContextMenuStrip
    Friend WithEvents DeleteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label_help As Label
    Friend WithEvents Timer1 As Timer
    Friend WithEvents GroupBox_Delete As GroupBox
    Friend WithEvents Label_TRN_To_Be_Deleted As Label
    Friend WithEvents Label_Particular_Delete As Label
    Friend WithEvents Label_Particular_To_Be_Deleted As Label
    Friend WithEvents Label_Transaction_Delete As Label
    Friend WithEvents Label_Transaction_Type_To_Be_Deleted As Label
    Friend WithEvents Button_Cancel_Delete As Button
    Friend WithEvents Label_To_Be_Deleted As Label
    Friend WithEvents GroupBox_TRN As GroupBox
    Friend WithEvents GroupBox_Amount As GroupBox
    Friend WithEvents Label_Search As Label
    Friend WithEvents Button_Clear As Button
    Friend WithEvents Button_Search As Button
End Class
