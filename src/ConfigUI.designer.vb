<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigUI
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
        Me.plContents = New System.Windows.Forms.Panel()
        Me.uxSSL = New System.Windows.Forms.CheckBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.lblUsername = New System.Windows.Forms.Label()
        Me.uxPassword = New System.Windows.Forms.TextBox()
        Me.uxPortNum = New System.Windows.Forms.TextBox()
        Me.uxUsername = New System.Windows.Forms.TextBox()
        Me.uxAccountName = New System.Windows.Forms.TextBox()
        Me.lblAccountName = New System.Windows.Forms.Label()
        Me.uxServerIp = New System.Windows.Forms.TextBox()
        Me.lblServerName = New System.Windows.Forms.Label()
        Me.uxCancel = New System.Windows.Forms.Button()
        Me.uxSave = New System.Windows.Forms.Button()
        Me.uxExportAccount = New System.Windows.Forms.Button()
        Me.lblServerType = New System.Windows.Forms.Label()
        Me.uxPOP3 = New System.Windows.Forms.RadioButton()
        Me.uxImap = New System.Windows.Forms.RadioButton()
        Me.plContents.SuspendLayout()
        Me.SuspendLayout()
        '
        'plContents
        '
        Me.plContents.Controls.Add(Me.uxImap)
        Me.plContents.Controls.Add(Me.uxPOP3)
        Me.plContents.Controls.Add(Me.lblServerType)
        Me.plContents.Controls.Add(Me.uxSSL)
        Me.plContents.Controls.Add(Me.lblPassword)
        Me.plContents.Controls.Add(Me.lblPort)
        Me.plContents.Controls.Add(Me.lblUsername)
        Me.plContents.Controls.Add(Me.uxPassword)
        Me.plContents.Controls.Add(Me.uxPortNum)
        Me.plContents.Controls.Add(Me.uxUsername)
        Me.plContents.Controls.Add(Me.uxAccountName)
        Me.plContents.Controls.Add(Me.lblAccountName)
        Me.plContents.Controls.Add(Me.uxServerIp)
        Me.plContents.Controls.Add(Me.lblServerName)
        Me.plContents.Location = New System.Drawing.Point(6, 8)
        Me.plContents.Name = "plContents"
        Me.plContents.Size = New System.Drawing.Size(360, 247)
        Me.plContents.TabIndex = 16
        '
        'uxSSL
        '
        Me.uxSSL.AutoSize = True
        Me.uxSSL.Location = New System.Drawing.Point(143, 152)
        Me.uxSSL.Name = "uxSSL"
        Me.uxSSL.Size = New System.Drawing.Size(195, 19)
        Me.uxSSL.TabIndex = 9
        Me.uxSSL.Text = "&Require secure connection (SSL)"
        Me.uxSSL.UseVisualStyleBackColor = True
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(54, 209)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(63, 15)
        Me.lblPassword.TabIndex = 13
        Me.lblPassword.Text = "&Password :"
        '
        'lblPort
        '
        Me.lblPort.AutoSize = True
        Me.lblPort.Location = New System.Drawing.Point(82, 123)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(35, 15)
        Me.lblPort.TabIndex = 6
        Me.lblPort.Text = "&Port :"
        '
        'lblUsername
        '
        Me.lblUsername.AutoSize = True
        Me.lblUsername.Location = New System.Drawing.Point(51, 177)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(66, 15)
        Me.lblUsername.TabIndex = 10
        Me.lblUsername.Text = "&Username :"
        '
        'uxPassword
        '
        Me.uxPassword.Location = New System.Drawing.Point(143, 209)
        Me.uxPassword.MaxLength = 255
        Me.uxPassword.Name = "uxPassword"
        Me.uxPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.uxPassword.Size = New System.Drawing.Size(190, 23)
        Me.uxPassword.TabIndex = 14
        Me.uxPassword.UseSystemPasswordChar = True
        '
        'uxPortNum
        '
        Me.uxPortNum.Location = New System.Drawing.Point(143, 122)
        Me.uxPortNum.MaxLength = 5
        Me.uxPortNum.Name = "uxPortNum"
        Me.uxPortNum.Size = New System.Drawing.Size(40, 23)
        Me.uxPortNum.TabIndex = 7
        Me.uxPortNum.Text = "110"
        '
        'uxUsername
        '
        Me.uxUsername.Location = New System.Drawing.Point(143, 177)
        Me.uxUsername.MaxLength = 255
        Me.uxUsername.Name = "uxUsername"
        Me.uxUsername.Size = New System.Drawing.Size(190, 23)
        Me.uxUsername.TabIndex = 11
        '
        'uxAccountName
        '
        Me.uxAccountName.Location = New System.Drawing.Point(143, 13)
        Me.uxAccountName.MaxLength = 255
        Me.uxAccountName.Name = "uxAccountName"
        Me.uxAccountName.Size = New System.Drawing.Size(190, 23)
        Me.uxAccountName.TabIndex = 1
        '
        'lblAccountName
        '
        Me.lblAccountName.AutoSize = True
        Me.lblAccountName.Location = New System.Drawing.Point(30, 16)
        Me.lblAccountName.Name = "lblAccountName"
        Me.lblAccountName.Size = New System.Drawing.Size(93, 15)
        Me.lblAccountName.TabIndex = 0
        Me.lblAccountName.Text = "&Account Name :"
        '
        'uxServerIp
        '
        Me.uxServerIp.Location = New System.Drawing.Point(143, 94)
        Me.uxServerIp.MaxLength = 255
        Me.uxServerIp.Name = "uxServerIp"
        Me.uxServerIp.Size = New System.Drawing.Size(190, 23)
        Me.uxServerIp.TabIndex = 4
        '
        'lblServerName
        '
        Me.lblServerName.AutoSize = True
        Me.lblServerName.Location = New System.Drawing.Point(10, 94)
        Me.lblServerName.Name = "lblServerName"
        Me.lblServerName.Size = New System.Drawing.Size(107, 15)
        Me.lblServerName.TabIndex = 3
        Me.lblServerName.Text = "&Server IP or Name :"
        '
        'uxCancel
        '
        Me.uxCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uxCancel.Location = New System.Drawing.Point(261, 269)
        Me.uxCancel.Name = "uxCancel"
        Me.uxCancel.Size = New System.Drawing.Size(87, 27)
        Me.uxCancel.TabIndex = 22
        Me.uxCancel.Text = "&Cancel"
        Me.uxCancel.UseVisualStyleBackColor = True
        '
        'uxSave
        '
        Me.uxSave.Location = New System.Drawing.Point(168, 269)
        Me.uxSave.Name = "uxSave"
        Me.uxSave.Size = New System.Drawing.Size(87, 27)
        Me.uxSave.TabIndex = 21
        Me.uxSave.Text = "&OK"
        Me.uxSave.UseVisualStyleBackColor = True
        '
        'uxExportAccount
        '
        Me.uxExportAccount.Location = New System.Drawing.Point(6, 269)
        Me.uxExportAccount.Name = "uxExportAccount"
        Me.uxExportAccount.Size = New System.Drawing.Size(117, 27)
        Me.uxExportAccount.TabIndex = 21
        Me.uxExportAccount.Text = "&Export Account..."
        Me.uxExportAccount.UseVisualStyleBackColor = True
        '
        'lblServerType
        '
        Me.lblServerType.Location = New System.Drawing.Point(10, 48)
        Me.lblServerType.Name = "lblServerType"
        Me.lblServerType.Size = New System.Drawing.Size(125, 40)
        Me.lblServerType.TabIndex = 16
        Me.lblServerType.Text = "&Type of Incoming server you are using :"
        '
        'uxPOP3
        '
        Me.uxPOP3.AutoSize = True
        Me.uxPOP3.Checked = True
        Me.uxPOP3.Location = New System.Drawing.Point(143, 59)
        Me.uxPOP3.Name = "uxPOP3"
        Me.uxPOP3.Size = New System.Drawing.Size(54, 19)
        Me.uxPOP3.TabIndex = 17
        Me.uxPOP3.TabStop = True
        Me.uxPOP3.Text = "POP3"
        Me.uxPOP3.UseVisualStyleBackColor = True
        '
        'uxImap
        '
        Me.uxImap.AutoSize = True
        Me.uxImap.Location = New System.Drawing.Point(204, 59)
        Me.uxImap.Name = "uxImap"
        Me.uxImap.Size = New System.Drawing.Size(54, 19)
        Me.uxImap.TabIndex = 18
        Me.uxImap.TabStop = True
        Me.uxImap.Text = "IMAP"
        Me.uxImap.UseVisualStyleBackColor = True
        '
        'ConfigUI
        '
        Me.AcceptButton = Me.uxSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uxCancel
        Me.ClientSize = New System.Drawing.Size(375, 308)
        Me.Controls.Add(Me.plContents)
        Me.Controls.Add(Me.uxCancel)
        Me.Controls.Add(Me.uxExportAccount)
        Me.Controls.Add(Me.uxSave)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConfigUI"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Account"
        Me.plContents.ResumeLayout(False)
        Me.plContents.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents plContents As System.Windows.Forms.Panel
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents lblUsername As System.Windows.Forms.Label
    Friend WithEvents uxPassword As System.Windows.Forms.TextBox
    Friend WithEvents uxPortNum As System.Windows.Forms.TextBox
    Friend WithEvents uxUsername As System.Windows.Forms.TextBox
    Friend WithEvents uxServerIp As System.Windows.Forms.TextBox
    Friend WithEvents lblServerName As System.Windows.Forms.Label
    Friend WithEvents uxCancel As System.Windows.Forms.Button
    Friend WithEvents uxSave As System.Windows.Forms.Button
    Friend WithEvents uxAccountName As System.Windows.Forms.TextBox
    Friend WithEvents lblAccountName As System.Windows.Forms.Label
    Friend WithEvents uxSSL As System.Windows.Forms.CheckBox
    Friend WithEvents uxExportAccount As System.Windows.Forms.Button
    Friend WithEvents uxPOP3 As System.Windows.Forms.RadioButton
    Friend WithEvents lblServerType As System.Windows.Forms.Label
    Friend WithEvents uxImap As System.Windows.Forms.RadioButton
End Class
