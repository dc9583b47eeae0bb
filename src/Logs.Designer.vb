<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Logs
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
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(Logs))
        Me.TextBoxSearch = New System.Windows.Forms.TextBox()
        Me.DataGridViewLog = New System.Windows.Forms.DataGridView()
        Me.Button_Clear_Log = New System.Windows.Forms.Button()
        Me.Button_Search_Log = New System.Windows.Forms.Button()
        CType(Me.DataGridViewLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBoxSearch
        '
        Me.TextBoxSearch.Location = New System.Drawing.Point(15, 18)
        Me.TextBoxSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxSearch.MaxLength = 1000
        Me.TextBoxSearch.Name = "TextBoxSearch"
        Me.TextBoxSearch.Size = New System.Drawing.Size(518, 22)
        Me.TextBoxSearch.TabIndex = 50
        '
        'DataGridViewLog
        '
        Me.DataGridViewLog.AllowUserToAddRows = False
        Me.DataGridViewLog.AllowUserToDeleteRows = False
        Me.DataGridViewLog.AllowUserToResizeColumns = False
        Me.DataGridViewLog.AllowUserToResizeRows = False
        Me.DataGridViewLog.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridViewLog.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewLog.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridViewLog.Location = New System.Drawing.Point(15, 61)
        Me.DataGridViewLog.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridViewLog.MultiSelect = False
        Me.DataGridViewLog.Name = "DataGridViewLog"
        Me.DataGridViewLog.RowHeadersVisible = False
        Me.DataGridViewLog.RowHeadersWidth = 50
        Me.DataGridViewLog.Size = New System.Drawing.Size(1386, 740)
        Me.DataGridViewLog.TabIndex = 52
        '
        'Button_Clear_Log
        '
        Me.Button_Clear_Log.Location = New System.Drawing.Point(635, 13)
        Me.Button_Clear_Log.Name = "Button_Clear_Log"
        Me.Button_Clear_Log.Size = New System.Drawing.Size(75, 29)
        Me.Button_Clear_Log.TabIndex = 56
        Me.Button_Clear_Log.Text = "Clear"
        Me.Button_Clear_Log.UseVisualStyleBackColor = True
        '
        'Button_Search_Log
        '
        Me.Button_Search_Log.Enabled = False
        Me.Button_Search_Log.Location = New System.Drawing.Point(554, 13)
        Me.Button_Search_Log.Name = "Button_Search_Log"
        Me.Button_Search_Log.Size = New System.Drawing.Size(75, 29)
        Me.Button_Search_Log.TabIndex = 55
        Me.Button_Search_Log.Text = "Search"
        Me.Button_Search_Log.UseVisualStyleBackColor = True
        '
        'Logs
        '
        Me.AcceptButton = Me.Button_Search_Log
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1419, 814)
        Me.Controls.Add(Me.Button_Clear_Log)
        Me.Controls.Add(Me.Button_Search_Log)
        Me.Controls.Add(Me.DataGridViewLog)
        Me.Controls.Add(Me.TextBoxSearch)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "Logs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AlbeLia® - Log"
        CType(Me.DataGridViewLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextBoxSearch As TextBox
    Friend WithEvents DataGridViewLog As DataGridView
    Friend WithEvents Button_Clear_Log As Button
    Friend WithEvents Button_Search_Log As Button
End Class
