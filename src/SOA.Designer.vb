<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SOA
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SOA))
        Me.Textbox_Balance = New System.Windows.Forms.TextBox()
        Me.Textbox_First_Name = New System.Windows.Forms.TextBox()
        Me.Textbox_Last_Name = New System.Windows.Forms.TextBox()
        Me.Textbox_Account_Number = New System.Windows.Forms.TextBox()
        Me.Label_Balance = New System.Windows.Forms.Label()
        Me.Label_First_Name = New System.Windows.Forms.Label()
        Me.Label_Last_Name = New System.Windows.Forms.Label()
        Me.Label_Account_Number = New System.Windows.Forms.Label()
        Me.DataGridViewSOA = New System.Windows.Forms.DataGridView()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox_Log = New System.Windows.Forms.TextBox()
        Me.Button_Generate_SOA = New System.Windows.Forms.Button()
        Me.DateTimePickerFMY = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePickerTD = New System.Windows.Forms.DateTimePicker()
        Me.TextBox_Total_Unpaid = New System.Windows.Forms.TextBox()
        Me.TextBox_Advance_Payment = New System.Windows.Forms.TextBox()
        Me.Label_Advance_Payment = New System.Windows.Forms.Label()
        Me.Label_Unit_Number = New System.Windows.Forms.Label()
        Me.Label_Unit = New System.Windows.Forms.Label()
        Me.TextBox_KB_ID = New System.Windows.Forms.TextBox()
        Me.TextBox_AOMI = New System.Windows.Forms.TextBox()
        Me.Label_AOMI = New System.Windows.Forms.Label()
        CType(Me.DataGridViewSOA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Textbox_Balance
        '
        Me.Textbox_Balance.Enabled = False
        Me.Textbox_Balance.Location = New System.Drawing.Point(147, 156)
        Me.Textbox_Balance.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Balance.Name = "Textbox_Balance"
        Me.Textbox_Balance.Size = New System.Drawing.Size(247, 22)
        Me.Textbox_Balance.TabIndex = 39
        '
        'Textbox_First_Name
        '
        Me.Textbox_First_Name.Enabled = False
        Me.Textbox_First_Name.Location = New System.Drawing.Point(147, 96)
        Me.Textbox_First_Name.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_First_Name.Name = "Textbox_First_Name"
        Me.Textbox_First_Name.Size = New System.Drawing.Size(247, 22)
        Me.Textbox_First_Name.TabIndex = 36
        '
        'Textbox_Last_Name
        '
        Me.Textbox_Last_Name.Enabled = False
        Me.Textbox_Last_Name.Location = New System.Drawing.Point(491, 95)
        Me.Textbox_Last_Name.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Last_Name.Name = "Textbox_Last_Name"
        Me.Textbox_Last_Name.Size = New System.Drawing.Size(247, 22)
        Me.Textbox_Last_Name.TabIndex = 35
        '
        'Textbox_Account_Number
        '
        Me.Textbox_Account_Number.Enabled = False
        Me.Textbox_Account_Number.Location = New System.Drawing.Point(147, 66)
        Me.Textbox_Account_Number.Margin = New System.Windows.Forms.Padding(4)
        Me.Textbox_Account_Number.Name = "Textbox_Account_Number"
        Me.Textbox_Account_Number.Size = New System.Drawing.Size(247, 22)
        Me.Textbox_Account_Number.TabIndex = 34
        '
        'Label_Balance
        '
        Me.Label_Balance.AutoSize = True
        Me.Label_Balance.Location = New System.Drawing.Point(71, 159)
        Me.Label_Balance.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Balance.Name = "Label_Balance"
        Me.Label_Balance.Size = New System.Drawing.Size(60, 16)
        Me.Label_Balance.TabIndex = 33
        Me.Label_Balance.Text = "Balance:"
        '
        'Label_First_Name
        '
        Me.Label_First_Name.AutoSize = True
        Me.Label_First_Name.Location = New System.Drawing.Point(60, 99)
        Me.Label_First_Name.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_First_Name.Name = "Label_First_Name"
        Me.Label_First_Name.Size = New System.Drawing.Size(75, 16)
        Me.Label_First_Name.TabIndex = 29
        Me.Label_First_Name.Text = "First Name:"
        '
        'Label_Last_Name
        '
        Me.Label_Last_Name.AutoSize = True
        Me.Label_Last_Name.Location = New System.Drawing.Point(402, 99)
        Me.Label_Last_Name.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Last_Name.Name = "Label_Last_Name"
        Me.Label_Last_Name.Size = New System.Drawing.Size(75, 16)
        Me.Label_Last_Name.TabIndex = 28
        Me.Label_Last_Name.Text = "Last Name:"
        '
        'Label_Account_Number
        '
        Me.Label_Account_Number.AutoSize = True
        Me.Label_Account_Number.Location = New System.Drawing.Point(26, 69)
        Me.Label_Account_Number.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Account_Number.Name = "Label_Account_Number"
        Me.Label_Account_Number.Size = New System.Drawing.Size(109, 16)
        Me.Label_Account_Number.TabIndex = 27
        Me.Label_Account_Number.Text = "Account Number:"
        '
        'DataGridViewSOA
        '
        Me.DataGridViewSOA.AllowUserToAddRows = False
        Me.DataGridViewSOA.AllowUserToDeleteRows = False
        Me.DataGridViewSOA.AllowUserToResizeColumns = False
        Me.DataGridViewSOA.AllowUserToResizeRows = False
        Me.DataGridViewSOA.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridViewSOA.BackgroundColor = System.Drawing.SystemColors.Info
        Me.DataGridViewSOA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewSOA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridViewSOA.Location = New System.Drawing.Point(16, 193)
        Me.DataGridViewSOA.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridViewSOA.MultiSelect = False
        Me.DataGridViewSOA.Name = "DataGridViewSOA"
        Me.DataGridViewSOA.RowHeadersVisible = False
        Me.DataGridViewSOA.RowHeadersWidth = 50
        Me.DataGridViewSOA.Size = New System.Drawing.Size(1387, 606)
        Me.DataGridViewSOA.TabIndex = 47
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(1008, 27)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(76, 22)
        Me.TextBox1.TabIndex = 54
        Me.TextBox1.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(837, 23)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(76, 22)
        Me.TextBox2.TabIndex = 55
        Me.TextBox2.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(923, 23)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(76, 22)
        Me.TextBox3.TabIndex = 56
        Me.TextBox3.Visible = False
        '
        'TextBox_Log
        '
        Me.TextBox_Log.Location = New System.Drawing.Point(1093, 25)
        Me.TextBox_Log.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Log.Multiline = True
        Me.TextBox_Log.Name = "TextBox_Log"
        Me.TextBox_Log.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Log.Size = New System.Drawing.Size(136, 26)
        Me.TextBox_Log.TabIndex = 57
        Me.TextBox_Log.Visible = False
        '
        'Button_Generate_SOA
        '
        Me.Button_Generate_SOA.Location = New System.Drawing.Point(477, 21)
        Me.Button_Generate_SOA.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Generate_SOA.Name = "Button_Generate_SOA"
        Me.Button_Generate_SOA.Size = New System.Drawing.Size(149, 28)
        Me.Button_Generate_SOA.TabIndex = 96
        Me.Button_Generate_SOA.Text = "Generate SOA"
        Me.Button_Generate_SOA.UseVisualStyleBackColor = True
        Me.Button_Generate_SOA.Visible = False
        '
        'DateTimePickerFMY
        '
        Me.DateTimePickerFMY.Location = New System.Drawing.Point(685, 25)
        Me.DateTimePickerFMY.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePickerFMY.Name = "DateTimePickerFMY"
        Me.DateTimePickerFMY.Size = New System.Drawing.Size(55, 22)
        Me.DateTimePickerFMY.TabIndex = 98
        Me.DateTimePickerFMY.Visible = False
        '
        'DateTimePickerTD
        '
        Me.DateTimePickerTD.Location = New System.Drawing.Point(761, 27)
        Me.DateTimePickerTD.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePickerTD.Name = "DateTimePickerTD"
        Me.DateTimePickerTD.Size = New System.Drawing.Size(55, 22)
        Me.DateTimePickerTD.TabIndex = 97
        Me.DateTimePickerTD.Visible = False
        '
        'TextBox_Total_Unpaid
        '
        Me.TextBox_Total_Unpaid.Location = New System.Drawing.Point(647, 25)
        Me.TextBox_Total_Unpaid.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Total_Unpaid.Name = "TextBox_Total_Unpaid"
        Me.TextBox_Total_Unpaid.Size = New System.Drawing.Size(29, 22)
        Me.TextBox_Total_Unpaid.TabIndex = 99
        Me.TextBox_Total_Unpaid.Visible = False
        '
        'TextBox_Advance_Payment
        '
        Me.TextBox_Advance_Payment.Enabled = False
        Me.TextBox_Advance_Payment.Location = New System.Drawing.Point(147, 126)
        Me.TextBox_Advance_Payment.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_Advance_Payment.Name = "TextBox_Advance_Payment"
        Me.TextBox_Advance_Payment.Size = New System.Drawing.Size(247, 22)
        Me.TextBox_Advance_Payment.TabIndex = 102
        '
        'Label_Advance_Payment
        '
        Me.Label_Advance_Payment.AutoSize = True
        Me.Label_Advance_Payment.Location = New System.Drawing.Point(11, 131)
        Me.Label_Advance_Payment.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Advance_Payment.Name = "Label_Advance_Payment"
        Me.Label_Advance_Payment.Size = New System.Drawing.Size(120, 16)
        Me.Label_Advance_Payment.TabIndex = 101
        Me.Label_Advance_Payment.Text = "Advance Payment:"
        '
        'Label_Unit_Number
        '
        Me.Label_Unit_Number.AutoSize = True
        Me.Label_Unit_Number.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Unit_Number.Location = New System.Drawing.Point(177, 22)
        Me.Label_Unit_Number.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Unit_Number.Name = "Label_Unit_Number"
        Me.Label_Unit_Number.Size = New System.Drawing.Size(0, 25)
        Me.Label_Unit_Number.TabIndex = 104
        '
        'Label_Unit
        '
        Me.Label_Unit.AutoSize = True
        Me.Label_Unit.Location = New System.Drawing.Point(53, 27)
        Me.Label_Unit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Unit.Name = "Label_Unit"
        Me.Label_Unit.Size = New System.Drawing.Size(84, 16)
        Me.Label_Unit.TabIndex = 103
        Me.Label_Unit.Text = "Unit Number:"
        '
        'TextBox_KB_ID
        '
        Me.TextBox_KB_ID.Location = New System.Drawing.Point(213, 12)
        Me.TextBox_KB_ID.Name = "TextBox_KB_ID"
        Me.TextBox_KB_ID.Size = New System.Drawing.Size(100, 22)
        Me.TextBox_KB_ID.TabIndex = 105
        Me.TextBox_KB_ID.Visible = False
        '
        'TextBox_AOMI
        '
        Me.TextBox_AOMI.Enabled = False
        Me.TextBox_AOMI.Location = New System.Drawing.Point(625, 126)
        Me.TextBox_AOMI.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox_AOMI.Name = "TextBox_AOMI"
        Me.TextBox_AOMI.Size = New System.Drawing.Size(210, 22)
        Me.TextBox_AOMI.TabIndex = 107
        '
        'Label_AOMI
        '
        Me.Label_AOMI.AutoSize = True
        Me.Label_AOMI.Location = New System.Drawing.Point(402, 130)
        Me.Label_AOMI.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_AOMI.Name = "Label_AOMI"
        Me.Label_AOMI.Size = New System.Drawing.Size(203, 16)
        Me.Label_AOMI.TabIndex = 106
        Me.Label_AOMI.Text = "Unused Officer Monthly Incentive:"
        '
        'SOA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1419, 814)
        Me.Controls.Add(Me.TextBox_AOMI)
        Me.Controls.Add(Me.Label_AOMI)
        Me.Controls.Add(Me.TextBox_KB_ID)
        Me.Controls.Add(Me.Label_Unit_Number)
        Me.Controls.Add(Me.Label_Unit)
        Me.Controls.Add(Me.TextBox_Advance_Payment)
        Me.Controls.Add(Me.Label_Advance_Payment)
        Me.Controls.Add(Me.TextBox_Total_Unpaid)
        Me.Controls.Add(Me.DateTimePickerFMY)
        Me.Controls.Add(Me.DateTimePickerTD)
        Me.Controls.Add(Me.Button_Generate_SOA)
        Me.Controls.Add(Me.TextBox_Log)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.DataGridViewSOA)
        Me.Controls.Add(Me.Textbox_Balance)
        Me.Controls.Add(Me.Textbox_First_Name)
        Me.Controls.Add(Me.Textbox_Last_Name)
        Me.Controls.Add(Me.Textbox_Account_Number)
        Me.Controls.Add(Me.Label_Balance)
        Me.Controls.Add(Me.Label_First_Name)
        Me.Controls.Add(Me.Label_Last_Name)
        Me.Controls.Add(Me.Label_Account_Number)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "SOA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Unit Transaction (AlbeLia®) - Statement Of Account"
        CType(Me.DataGridViewSOA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Textbox_Balance As TextBox
    Friend WithEvents Textbox_First_Name As TextBox
    Friend WithEvents Textbox_Last_Name As TextBox
    Friend WithEvents Textbox_Account_Number As TextBox
    Friend WithEvents Label_Balance As Label
    Friend WithEvents Label_First_Name As Label
    Friend WithEvents Label_Last_Name As Label
    Friend WithEvents Label_Account_Number As Label
    Friend WithEvents DataGridViewSOA As DataGridView
    Friend WithEvents Timer1 As Timer
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox_Log As TextBox
    Friend WithEvents Button_Generate_SOA As Button
    Friend WithEvents DateTimePickerFMY As DateTimePicker
    Friend WithEvents DateTimePickerTD As DateTimePicker
    Friend WithEvents TextBox_Total_Unpaid As TextBox
    Friend WithEvents TextBox_Advance_Payment As TextBox
    Friend WithEvents Label_Advance_Payment As Label
    Friend WithEvents Label_Unit_Number As Label
    Friend WithEvents Label_Unit As Label
    Friend WithEvents TextBox_KB_ID As TextBox
    Friend WithEvents TextBox_AOMI As TextBox
    Friend WithEvents Label_AOMI As Label
End Class
