<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoginFormTenantDelete
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextBox_KB_ID = New System.Windows.Forms.TextBox()
        Me.CheckBox_Show = New System.Windows.Forms.CheckBox()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.OK = New System.Windows.Forms.Button()
        Me.PasswordTextbox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TextBox_KB_ID
        '
        Me.TextBox_KB_ID.Location = New System.Drawing.Point(159, 76)
        Me.TextBox_KB_ID.Name = "TextBox_KB_ID"
        Me.TextBox_KB_ID.Size = New System.Drawing.Size(100, 22)
        Me.TextBox_KB_ID.TabIndex = 111
        Me.TextBox_KB_ID.Visible = False
        '
        'CheckBox_Show
        '
        Me.CheckBox_Show.AutoSize = True
        Me.CheckBox_Show.Location = New System.Drawing.Point(179, 25)
        Me.CheckBox_Show.Name = "CheckBox_Show"
        Me.CheckBox_Show.Size = New System.Drawing.Size(62, 20)
        Me.CheckBox_Show.TabIndex = 110
        Me.CheckBox_Show.Text = "Show"
        Me.CheckBox_Show.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(94, 55)
        Me.Cancel.Margin = New System.Windows.Forms.Padding(4)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Cancel.Size = New System.Drawing.Size(67, 28)
        Me.Cancel.TabIndex = 109
        Me.Cancel.Text = "&Cancel"
        '
        'OK
        '
        Me.OK.Location = New System.Drawing.Point(29, 55)
        Me.OK.Margin = New System.Windows.Forms.Padding(4)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(57, 28)
        Me.OK.TabIndex = 108
        Me.OK.Text = "&OK"
        '
        'PasswordTextbox
        '
        Me.PasswordTextbox.Location = New System.Drawing.Point(29, 23)
        Me.PasswordTextbox.Margin = New System.Windows.Forms.Padding(4)
        Me.PasswordTextbox.MaxLength = 6
        Me.PasswordTextbox.Name = "PasswordTextbox"
        Me.PasswordTextbox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextbox.Size = New System.Drawing.Size(131, 22)
        Me.PasswordTextbox.TabIndex = 107
        '
        'LoginFormTenantDelete
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(259, 102)
        Me.Controls.Add(Me.TextBox_KB_ID)
        Me.Controls.Add(Me.CheckBox_Show)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.PasswordTextbox)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoginFormTenantDelete"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Password (AlbeLia®)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextBox_KB_ID As TextBox
    Friend WithEvents CheckBox_Show As CheckBox
    Friend WithEvents Cancel As Button
    Friend WithEvents OK As Button
    Friend WithEvents PasswordTextbox As TextBox
End Class
