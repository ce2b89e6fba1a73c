<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_configuration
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_download_directory = New System.Windows.Forms.TextBox()
        Me.txt_foxit_path = New System.Windows.Forms.TextBox()
        Me.txt_api_url = New System.Windows.Forms.TextBox()
        Me.txt_api_login = New System.Windows.Forms.TextBox()
        Me.txt_api_password = New System.Windows.Forms.TextBox()
        Me.grid_patterns = New System.Windows.Forms.DataGridView()
        Me.col_pattern = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_printer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmb_printers = New System.Windows.Forms.ComboBox()
        Me.btn_remove = New System.Windows.Forms.Button()
        Me.btn_save = New System.Windows.Forms.Button()
        CType(Me.grid_patterns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Download directory"
        '
        'txt_download_directory
        '
        Me.txt_download_directory.Location = New System.Drawing.Point(160, 15)
        Me.txt_download_directory.Name = "txt_download_directory"
        Me.txt_download_directory.Size = New System.Drawing.Size(400, 22)
        Me.txt_download_directory.TabIndex = 0
        Me.txt_download_directory.Tag = "download_directory"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Foxit reader path"
        '
        'txt_foxit_path
        '
        Me.txt_foxit_path.Location = New System.Drawing.Point(160, 45)
        Me.txt_foxit_path.Name = "txt_foxit_path"
        Me.txt_foxit_path.Size = New System.Drawing.Size(400, 22)
        Me.txt_foxit_path.TabIndex = 1
        Me.txt_foxit_path.Tag = "foxit_path"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "API URL"
        '
        'txt_api_url
        '
        Me.txt_api_url.Location = New System.Drawing.Point(160, 75)
        Me.txt_api_url.Name = "txt_api_url"
        Me.txt_api_url.Size = New System.Drawing.Size(400, 22)
        Me.txt_api_url.TabIndex = 2
        Me.txt_api_url.Tag = "api_url"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "API login"
        '
        'txt_api_login
        '
        Me.txt_api_login.Location = New System.Drawing.Point(160, 105)
        Me.txt_api_login.Name = "txt_api_login"
        Me.txt_api_login.Size = New System.Drawing.Size(400, 22)
        Me.txt_api_login.TabIndex = 3
        Me.txt_api_login.Tag = "api_login"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 138)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "API password"
        '
        'txt_api_password
        '
        Me.txt_api_password.Location = New System.Drawing.Point(160, 135)
        Me.txt_api_password.Name = "txt_api_password"
        Me.txt_api_password.Size = New System.Drawing.Size(400, 22)
        Me.txt_api_password.TabIndex = 4
        Me.txt_api_password.Tag = "api_password"
        Me.txt_api_password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 170)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Patterns"
        '
        'grid_patterns
        '
        Me.grid_patterns.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_patterns.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_pattern, Me.col_printer})
        Me.grid_patterns.Location = New System.Drawing.Point(12, 190)
        Me.grid_patterns.MultiSelect = False
        Me.grid_patterns.Name = "grid_patterns"
        Me.grid_patterns.Size = New System.Drawing.Size(548, 200)
        Me.grid_patterns.TabIndex = 5
        '
        'col_pattern
        '
        Me.col_pattern.HeaderText = "Pattern"
        Me.col_pattern.Name = "col_pattern"
        Me.col_pattern.Width = 200
        '
        'col_printer
        '
        Me.col_printer.HeaderText = "Printer"
        Me.col_printer.Name = "col_printer"
        Me.col_printer.Width = 240
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 403)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Printer of the row"
        '
        'cmb_printers
        '
        Me.cmb_printers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_printers.Location = New System.Drawing.Point(160, 400)
        Me.cmb_printers.Name = "cmb_printers"
        Me.cmb_printers.Size = New System.Drawing.Size(250, 24)
        Me.cmb_printers.TabIndex = 6
        '
        'btn_remove
        '
        Me.btn_remove.Location = New System.Drawing.Point(420, 398)
        Me.btn_remove.Name = "btn_remove"
        Me.btn_remove.Size = New System.Drawing.Size(140, 28)
        Me.btn_remove.TabIndex = 7
        Me.btn_remove.Text = "Remove pattern"
        Me.btn_remove.UseVisualStyleBackColor = True
        '
        'btn_save
        '
        Me.btn_save.Location = New System.Drawing.Point(460, 440)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(100, 28)
        Me.btn_save.TabIndex = 8
        Me.btn_save.Text = "Save"
        Me.btn_save.UseVisualStyleBackColor = True
        '
        'frm_configuration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(574, 480)
        Me.Controls.Add(Me.btn_save)
        Me.Controls.Add(Me.btn_remove)
        Me.Controls.Add(Me.cmb_printers)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.grid_patterns)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txt_api_password)
        Me.Controls.Add(Me.txt_api_login)
        Me.Controls.Add(Me.txt_api_url)
        Me.Controls.Add(Me.txt_foxit_path)
        Me.Controls.Add(Me.txt_download_directory)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_configuration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configuration"
        CType(Me.grid_patterns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_download_directory As System.Windows.Forms.TextBox
    Friend WithEvents txt_foxit_path As System.Windows.Forms.TextBox
    Friend WithEvents txt_api_url As System.Windows.Forms.TextBox
    Friend WithEvents txt_api_login As System.Windows.Forms.TextBox
    Friend WithEvents txt_api_password As System.Windows.Forms.TextBox
    Friend WithEvents grid_patterns As System.Windows.Forms.DataGridView
    Friend WithEvents col_pattern As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_printer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmb_printers As System.Windows.Forms.ComboBox
    Friend WithEvents btn_remove As System.Windows.Forms.Button
    Friend WithEvents btn_save As System.Windows.Forms.Button

End Class
