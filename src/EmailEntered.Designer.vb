<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EmailEntered
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EmailEntered))
        Me.Button_Cancel = New System.Windows.Forms.Button()
        Me.Button_Ok = New System.Windows.Forms.Button()
        Me.Label_Email_Entered = New System.Windows.Forms.Label()
        Me.Label_No_Record = New System.Windows.Forms.Label()
        Me.Label_Email = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Button_Cancel
        '
        Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Cancel.Location = New System.Drawing.Point(231, 307)
        Me.Button_Cancel.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(77, 28)
        Me.Button_Cancel.TabIndex = 7
        Me.Button_Cancel.Text = "&Cancel"
        '
        'Button_Ok
        '
        Me.Button_Ok.Location = New System.Drawing.Point(159, 307)
        Me.Button_Ok.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_Ok.Name = "Button_Ok"
        Me.Button_Ok.Size = New System.Drawing.Size(64, 28)
        Me.Button_Ok.TabIndex = 6
        Me.Button_Ok.Text = "&OK"
        '
        'Label_Email_Entered
        '
        Me.Label_Email_Entered.AutoSize = True
        Me.Label_Email_Entered.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Email_Entered.ForeColor = System.Drawing.Color.Blue
        Me.Label_Email_Entered.Location = New System.Drawing.Point(129, 56)
        Me.Label_Email_Entered.Name = "Label_Email_Entered"
        Me.Label_Email_Entered.Size = New System.Drawing.Size(198, 25)
        Me.Label_Email_Entered.TabIndex = 8
        Me.Label_Email_Entered.Text = "Label_Email_Entered"
        '
        'Label_No_Record
        '
        Me.Label_No_Record.AutoSize = True
        Me.Label_No_Record.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_No_Record.ForeColor = System.Drawing.Color.Red
        Me.Label_No_Record.Location = New System.Drawing.Point(117, 97)
        Me.Label_No_Record.Name = "Label_No_Record"
        Me.Label_No_Record.Size = New System.Drawing.Size(224, 190)
        Me.Label_No_Record.TabIndex = 9
        Me.Label_No_Record.Text = "has no associated account" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in AlbeLia® records." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Do yo" &
    "u want to create a:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "six-month-free-use" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "no-credit-" &
    "card-needed" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "all-features-unlocked" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "t" &
    "rial account using this email?"
        Me.Label_No_Record.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Email
        '
        Me.Label_Email.AutoSize = True
        Me.Label_Email.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Email.ForeColor = System.Drawing.Color.Green
        Me.Label_Email.Location = New System.Drawing.Point(195, 18)
        Me.Label_Email.Name = "Label_Email"
        Me.Label_Email.Size = New System.Drawing.Size(64, 23)
        Me.Label_Email.TabIndex = 10
        Me.Label_Email.Text = "Email:"
        '
        'EmailEntered
        '
        Me.AcceptButton = Me.Button_Ok
        Me.ClientSize = New System.Drawing.Size(457, 352)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label_Email)
        Me.Controls.Add(Me.Label_No_Record)
        Me.Controls.Add(Me.Label_Email_Entered)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_Ok)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "EmailEntered"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button_Cancel As Button
    Friend WithEvents Button_Ok As Button
    Friend WithEvents Label_Email_Entered As Label
    Friend WithEvents Label_No_Record As Label
    Friend WithEvents Label_Email As Label
End Class
