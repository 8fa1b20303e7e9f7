<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicense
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
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.txtLicenseText = New System.Windows.Forms.TextBox()
        Me.cmdCopyToClipboard = New System.Windows.Forms.Button()
        Me.cmdUpgradeLicense = New System.Windows.Forms.Button()
        Me.lblLicenseStatus = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(16, 336)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(142, 46)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'txtLicenseText
        '
        Me.txtLicenseText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLicenseText.Location = New System.Drawing.Point(16, 16)
        Me.txtLicenseText.Multiline = True
        Me.txtLicenseText.Name = "txtLicenseText"
        Me.txtLicenseText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLicenseText.Size = New System.Drawing.Size(568, 278)
        Me.txtLicenseText.TabIndex = 0
        '
        'cmdCopyToClipboard
        '
        Me.cmdCopyToClipboard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopyToClipboard.Location = New System.Drawing.Point(228, 336)
        Me.cmdCopyToClipboard.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdCopyToClipboard.Name = "cmdCopyToClipboard"
        Me.cmdCopyToClipboard.Size = New System.Drawing.Size(142, 46)
        Me.cmdCopyToClipboard.TabIndex = 2
        Me.cmdCopyToClipboard.Text = "Copy To Clipboard"
        Me.cmdCopyToClipboard.UseVisualStyleBackColor = True
        '
        'cmdUpgradeLicense
        '
        Me.cmdUpgradeLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpgradeLicense.ForeColor = System.Drawing.Color.Blue
        Me.cmdUpgradeLicense.Location = New System.Drawing.Point(444, 336)
        Me.cmdUpgradeLicense.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdUpgradeLicense.Name = "cmdUpgradeLicense"
        Me.cmdUpgradeLicense.Size = New System.Drawing.Size(142, 46)
        Me.cmdUpgradeLicense.TabIndex = 3
        Me.cmdUpgradeLicense.Text = "Upgrade to Standard License"
        Me.cmdUpgradeLicense.UseVisualStyleBackColor = True
        '
        'lblLicenseStatus
        '
        Me.lblLicenseStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLicenseStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicenseStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLicenseStatus.Location = New System.Drawing.Point(16, 304)
        Me.lblLicenseStatus.Name = "lblLicenseStatus"
        Me.lblLicenseStatus.Size = New System.Drawing.Size(568, 20)
        Me.lblLicenseStatus.TabIndex = 4
        Me.lblLicenseStatus.Text = "Your current license is:  "
        Me.lblLicenseStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmLicense
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 396)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblLicenseStatus)
        Me.Controls.Add(Me.cmdUpgradeLicense)
        Me.Controls.Add(Me.cmdCopyToClipboard)
        Me.Controls.Add(Me.txtLicenseText)
        Me.Controls.Add(Me.cmdOK)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLicense"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "License"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents txtLicenseText As System.Windows.Forms.TextBox
    Friend WithEvents cmdCopyToClipboard As System.Windows.Forms.Button
    Friend WithEvents cmdUpgradeLicense As System.Windows.Forms.Button
    Friend WithEvents lblLicenseStatus As System.Windows.Forms.Label
End Class
