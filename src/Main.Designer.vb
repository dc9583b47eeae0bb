<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Main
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.buttonHomeowner = New System.Windows.Forms.Button()
        Me.buttonReports = New System.Windows.Forms.Button()
        Me.button_expenses = New System.Windows.Forms.Button()
        Me.ButtonAdmin = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button_Help = New System.Windows.Forms.Button()
        Me.Button_Unit = New System.Windows.Forms.Button()
        Me.Button_Log = New System.Windows.Forms.Button()
        Me.Button_Generate_Bill = New System.Windows.Forms.Button()
        Me.Button_Other_Income = New System.Windows.Forms.Button()
        Me.Label_HOA = New System.Windows.Forms.Label()
        Me.Label_Lic = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label_KB = New System.Windows.Forms.Label()
        Me.Label_KB_ID = New System.Windows.Forms.Label()
        Me.Label_Assoc_Name = New System.Windows.Forms.Label()
        Me.Label_Connecting = New System.Windows.Forms.Label()
        Me.Label_Version = New System.Windows.Forms.Label()
        Me.TextBox_log = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'buttonHomeowner
        '
        Me.buttonHomeowner.BackColor = System.Drawing.Color.Yellow
        Me.buttonHomeowner.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonHomeowner.ForeColor = System.Drawing.SystemColors.ControlText
        Me.buttonHomeowner.Location = New System.Drawing.Point(9, 84)
        Me.buttonHomeowner.Margin = New System.Windows.Forms.Padding(4)
        Me.buttonHomeowner.Name = "buttonHomeowner"
        Me.buttonHomeowner.Size = New System.Drawing.Size(229, 57)
        Me.buttonHomeowner.TabIndex = 1
        Me.buttonHomeowner.Text = "unit transaction"
        Me.buttonHomeowner.UseVisualStyleBackColor = False
        '
        'buttonReports
        '
        Me.buttonReports.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.buttonReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonReports.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.buttonReports.Location = New System.Drawing.Point(9, 276)
        Me.buttonReports.Margin = New System.Windows.Forms.Padding(4)
        Me.buttonReports.Name = "buttonReports"
        Me.buttonReports.Size = New System.Drawing.Size(229, 57)
        Me.buttonReports.TabIndex = 4
        Me.buttonReports.Text = "financial report"
        Me.buttonReports.UseVisualStyleBackColor = False
        '
        'button_expenses
        '
        Me.button_expenses.BackColor = System.Drawing.Color.Red
        Me.button_expenses.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.button_expenses.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.button_expenses.Location = New System.Drawing.Point(9, 148)
        Me.button_expenses.Margin = New System.Windows.Forms.Padding(4)
        Me.button_expenses.Name = "button_expenses"
        Me.button_expenses.Size = New System.Drawing.Size(229, 57)
        Me.button_expenses.TabIndex = 2
        Me.button_expenses.Text = "expenses"
        Me.button_expenses.UseVisualStyleBackColor = False
        '
        'ButtonAdmin
        '
        Me.ButtonAdmin.BackColor = System.Drawing.Color.ForestGreen
        Me.ButtonAdmin.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAdmin.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ButtonAdmin.Location = New System.Drawing.Point(9, 404)
        Me.ButtonAdmin.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonAdmin.Name = "ButtonAdmin"
        Me.ButtonAdmin.Size = New System.Drawing.Size(229, 57)
        Me.ButtonAdmin.TabIndex = 6
        Me.ButtonAdmin.Text = "preferences"
        Me.ButtonAdmin.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button_Help)
        Me.GroupBox1.Controls.Add(Me.Button_Unit)
        Me.GroupBox1.Controls.Add(Me.Button_Log)
        Me.GroupBox1.Controls.Add(Me.Button_Generate_Bill)
        Me.GroupBox1.Controls.Add(Me.Button_Other_Income)
        Me.GroupBox1.Controls.Add(Me.buttonHomeowner)
        Me.GroupBox1.Controls.Add(Me.ButtonAdmin)
        Me.GroupBox1.Controls.Add(Me.buttonReports)
        Me.GroupBox1.Controls.Add(Me.button_expenses)
        Me.GroupBox1.Location = New System.Drawing.Point(40, 50)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(248, 601)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'Button_Help
        '
        Me.Button_Help.BackColor = System.Drawing.Color.Indigo
        Me.Button_Help.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Help.ForeColor = System.Drawing.Color.White
        Me.Button_Help.Location = New System.Drawing.Point(10, 533)
        Me.Button_Help.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Help.Name = "Button_Help"
        Me.Button_Help.Size = New System.Drawing.Size(229, 57)
        Me.Button_Help.TabIndex = 8
        Me.Button_Help.Text = "help"
        Me.Button_Help.UseVisualStyleBackColor = False
        '
        'Button_Unit
        '
        Me.Button_Unit.BackColor = System.Drawing.Color.DeepPink
        Me.Button_Unit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Unit.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Button_Unit.Location = New System.Drawing.Point(9, 20)
        Me.Button_Unit.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Unit.Name = "Button_Unit"
        Me.Button_Unit.Size = New System.Drawing.Size(229, 57)
        Me.Button_Unit.TabIndex = 0
        Me.Button_Unit.Text = "unit management"
        Me.Button_Unit.UseVisualStyleBackColor = False
        '
        'Button_Log
        '
        Me.Button_Log.BackColor = System.Drawing.Color.Cyan
        Me.Button_Log.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Log.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Button_Log.Location = New System.Drawing.Point(9, 468)
        Me.Button_Log.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Log.Name = "Button_Log"
        Me.Button_Log.Size = New System.Drawing.Size(229, 57)
        Me.Button_Log.TabIndex = 7
        Me.Button_Log.Text = "log"
        Me.Button_Log.UseVisualStyleBackColor = False
        '
        'Button_Generate_Bill
        '
        Me.Button_Generate_Bill.BackColor = System.Drawing.Color.Orange
        Me.Button_Generate_Bill.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Generate_Bill.Location = New System.Drawing.Point(9, 340)
        Me.Button_Generate_Bill.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Generate_Bill.Name = "Button_Generate_Bill"
        Me.Button_Generate_Bill.Size = New System.Drawing.Size(229, 57)
        Me.Button_Generate_Bill.TabIndex = 5
        Me.Button_Generate_Bill.Text = "generate"
        Me.Button_Generate_Bill.UseVisualStyleBackColor = False
        '
        'Button_Other_Income
        '
        Me.Button_Other_Income.BackColor = System.Drawing.Color.GreenYellow
        Me.Button_Other_Income.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Other_Income.Location = New System.Drawing.Point(9, 212)
        Me.Button_Other_Income.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Other_Income.Name = "Button_Other_Income"
        Me.Button_Other_Income.Size = New System.Drawing.Size(229, 57)
        Me.Button_Other_Income.TabIndex = 3
        Me.Button_Other_Income.Text = "other income"
        Me.Button_Other_Income.UseVisualStyleBackColor = False
        '
        'Label_HOA
        '
        Me.Label_HOA.AutoSize = True
        Me.Label_HOA.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label_HOA.Location = New System.Drawing.Point(296, 693)
        Me.Label_HOA.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_HOA.Name = "Label_HOA"
        Me.Label_HOA.Size = New System.Drawing.Size(49, 16)
        Me.Label_HOA.TabIndex = 45
        Me.Label_HOA.Text = "999999"
        '
        'Label_Lic
        '
        Me.Label_Lic.AutoSize = True
        Me.Label_Lic.ForeColor = System.Drawing.Color.Aquamarine
        Me.Label_Lic.Location = New System.Drawing.Point(165, 668)
        Me.Label_Lic.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Lic.Name = "Label_Lic"
        Me.Label_Lic.Size = New System.Drawing.Size(189, 16)
        Me.Label_Lic.TabIndex = 46
        Me.Label_Lic.Text = "AlbeLia® Account Number:"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox1.Location = New System.Drawing.Point(327, 26)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(13, 4, 4, 4)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(492, 625)
        Me.TextBox1.TabIndex = 48
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        '
        'Label_KB
        '
        Me.Label_KB.AutoSize = True
        Me.Label_KB.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_KB.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label_KB.Location = New System.Drawing.Point(461, 134)
        Me.Label_KB.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_KB.Name = "Label_KB"
        Me.Label_KB.Size = New System.Drawing.Size(217, 39)
        Me.Label_KB.TabIndex = 49
        Me.Label_KB.Text = "AlbeLia®"
        '
        'Label_KB_ID
        '
        Me.Label_KB_ID.AutoSize = True
        Me.Label_KB_ID.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label_KB_ID.Location = New System.Drawing.Point(370, 668)
        Me.Label_KB_ID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_KB_ID.Name = "Label_KB_ID"
        Me.Label_KB_ID.Size = New System.Drawing.Size(49, 16)
        Me.Label_KB_ID.TabIndex = 50
        Me.Label_KB_ID.Text = "999999"
        '
        'Label_Assoc_Name
        '
        Me.Label_Assoc_Name.AutoSize = True
        Me.Label_Assoc_Name.ForeColor = System.Drawing.Color.Aquamarine
        Me.Label_Assoc_Name.Location = New System.Drawing.Point(165, 693)
        Me.Label_Assoc_Name.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Assoc_Name.Name = "Label_Assoc_Name"
        Me.Label_Assoc_Name.Size = New System.Drawing.Size(120, 16)
        Me.Label_Assoc_Name.TabIndex = 51
        Me.Label_Assoc_Name.Text = "Association Name:"
        '
        'Label_Connecting
        '
        Me.Label_Connecting.AutoSize = True
        Me.Label_Connecting.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Connecting.ForeColor = System.Drawing.Color.White
        Me.Label_Connecting.Location = New System.Drawing.Point(407, 697)
        Me.Label_Connecting.Name = "Label_Connecting"
        Me.Label_Connecting.Size = New System.Drawing.Size(127, 15)
        Me.Label_Connecting.TabIndex = 85
        Me.Label_Connecting.Text = "Connecting to cloud ..."
        Me.Label_Connecting.Visible = False
        '
        'Label_Version
        '
        Me.Label_Version.AutoSize = True
        Me.Label_Version.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label_Version.Location = New System.Drawing.Point(6, 706)
        Me.Label_Version.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Version.Name = "Label_Version"
        Me.Label_Version.Size = New System.Drawing.Size(90, 16)
        Me.Label_Version.TabIndex = 86
        Me.Label_Version.Text = "Version: KB01"
        '
        'TextBox_log
        '
        Me.TextBox_log.Location = New System.Drawing.Point(679, 659)
        Me.TextBox_log.Name = "TextBox_log"
        Me.TextBox_log.Size = New System.Drawing.Size(19, 22)
        Me.TextBox_log.TabIndex = 87
        Me.TextBox_log.Visible = False
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkCyan
        Me.ClientSize = New System.Drawing.Size(851, 727)
        Me.Controls.Add(Me.TextBox_log)
        Me.Controls.Add(Me.Label_Version)
        Me.Controls.Add(Me.Label_Connecting)
        Me.Controls.Add(Me.Label_Assoc_Name)
        Me.Controls.Add(Me.Label_KB_ID)
        Me.Controls.Add(Me.Label_KB)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label_Lic)
        Me.Controls.Add(Me.Label_HOA)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AlbeLia® - Dashboard"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents buttonHomeowner As Button
    Friend WithEvents buttonReports As Button
    Friend WithEvents button_expenses As Button
    Friend WithEvents ButtonAdmin As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Button_Other_Income As Button
    Friend WithEvents Button_Generate_Bill As Button
    Friend WithEvents Button_Log As Button
    Friend WithEvents Button_Unit As Button
    Friend WithEvents Label_HOA As Label
    Friend WithEvents Label_Lic As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label_KB As Label
    Friend WithEvents Label_KB_ID As Label
    Friend WithEvents Button_Help As Button
    Friend WithEvents Label_Assoc_Name As Label
    Friend WithEvents Label_Connecting As Label
    Friend WithEvents Label_Version As Label
    Friend WithEvents TextBox_log As TextBox
End Class
