<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAcceptLicense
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
        Me.txtLicenseText = New System.Windows.Forms.TextBox()
        Me.lblAcceptLicense = New System.Windows.Forms.Label()
        Me.chkAccept = New System.Windows.Forms.CheckBox()
        Me.cmdCopyToClipboard = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtLicenseText
        '
        Me.txtLicenseText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLicenseText.Location = New System.Drawing.Point(16, 56)
        Me.txtLicenseText.Multiline = True
        Me.txtLicenseText.Name = "txtLicenseText"
        Me.txtLicenseText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLicenseText.Size = New System.Drawing.Size(568, 278)
        Me.txtLicenseText.TabIndex = 1
        '
        'lblAcceptLicense
        '
        Me.lblAcceptLicense.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAcceptLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAcceptLicense.ForeColor = System.Drawing.Color.Red
        Me.lblAcceptLicense.Location = New System.Drawing.Point(16, 12)
        Me.lblAcceptLicense.Name = "lblAcceptLicense"
        Me.lblAcceptLicense.Size = New System.Drawing.Size(568, 28)
        Me.lblAcceptLicense.TabIndex = 2
        Me.lblAcceptLicense.Text = "You must accept the terms of the license before using this software."
        Me.lblAcceptLicense.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkAccept
        '
        Me.chkAccept.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAccept.Location = New System.Drawing.Point(188, 344)
        Me.chkAccept.Name = "chkAccept"
        Me.chkAccept.Size = New System.Drawing.Size(224, 20)
        Me.chkAccept.TabIndex = 4
        Me.chkAccept.Text = "I accept the license terms above."
        Me.chkAccept.UseVisualStyleBackColor = True
        '
        'cmdCopyToClipboard
        '
        Me.cmdCopyToClipboard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopyToClipboard.Location = New System.Drawing.Point(444, 376)
        Me.cmdCopyToClipboard.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdCopyToClipboard.Name = "cmdCopyToClipboard"
        Me.cmdCopyToClipboard.Size = New System.Drawing.Size(142, 46)
        Me.cmdCopyToClipboard.TabIndex = 6
        Me.cmdCopyToClipboard.Text = "Copy To Clipboard"
        Me.cmdCopyToClipboard.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Enabled = False
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(16, 376)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(142, 46)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.Location = New System.Drawing.Point(230, 376)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(142, 46)
        Me.cmdExit.TabIndex = 7
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'frmAcceptLicense
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(599, 437)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdCopyToClipboard)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.chkAccept)
        Me.Controls.Add(Me.lblAcceptLicense)
        Me.Controls.Add(Me.txtLicenseText)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAcceptLicense"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Accept License"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtLicenseText As TextBox
    Friend WithEvents lblAcceptLicense As Label
    Friend WithEvents chkAccept As CheckBox
    Friend WithEvents cmdCopyToClipboard As Button
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdExit As Button
End Class
