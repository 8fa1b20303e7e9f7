<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomizeEdit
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
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.txtTableListID = New System.Windows.Forms.TextBox()
        Me.lblTableListID = New System.Windows.Forms.Label()
        Me.txtFieldListID = New System.Windows.Forms.TextBox()
        Me.lblFieldListID = New System.Windows.Forms.Label()
        Me.txtDisplayName = New System.Windows.Forms.TextBox()
        Me.lblDisplayName = New System.Windows.Forms.Label()
        Me.txtFieldName = New System.Windows.Forms.TextBox()
        Me.lblFieldName = New System.Windows.Forms.Label()
        Me.txtFieldPosition = New System.Windows.Forms.TextBox()
        Me.lblFieldPosition = New System.Windows.Forms.Label()
        Me.txtFieldTypeID = New System.Windows.Forms.TextBox()
        Me.lblFieldTypeID = New System.Windows.Forms.Label()
        Me.lblIsRequired = New System.Windows.Forms.Label()
        Me.lblIsVisible = New System.Windows.Forms.Label()
        Me.txtMaximumValue = New System.Windows.Forms.TextBox()
        Me.lblMaximumValue = New System.Windows.Forms.Label()
        Me.txtMinimumValue = New System.Windows.Forms.TextBox()
        Me.lblMinimumValue = New System.Windows.Forms.Label()
        Me.txtDefaultValue = New System.Windows.Forms.TextBox()
        Me.lblDefaultValue = New System.Windows.Forms.Label()
        Me.txtMaximumTextLength = New System.Windows.Forms.TextBox()
        Me.lblMaximumTextLength = New System.Windows.Forms.Label()
        Me.chkIsVisible = New System.Windows.Forms.CheckBox()
        Me.chkIsRequired = New System.Windows.Forms.CheckBox()
        Me.cboDefaultValue = New TrainDBPlus.cboEx()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.Green
        Me.cmdCancel.Location = New System.Drawing.Point(508, 360)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(122, 40)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.Blue
        Me.cmdSave.Location = New System.Drawing.Point(12, 360)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(122, 40)
        Me.cmdSave.TabIndex = 12
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'txtTableListID
        '
        Me.txtTableListID.BackColor = System.Drawing.Color.LightBlue
        Me.txtTableListID.Enabled = False
        Me.txtTableListID.Location = New System.Drawing.Point(248, 44)
        Me.txtTableListID.Name = "txtTableListID"
        Me.txtTableListID.Size = New System.Drawing.Size(380, 20)
        Me.txtTableListID.TabIndex = 1
        '
        'lblTableListID
        '
        Me.lblTableListID.Location = New System.Drawing.Point(12, 44)
        Me.lblTableListID.Name = "lblTableListID"
        Me.lblTableListID.Size = New System.Drawing.Size(236, 20)
        Me.lblTableListID.TabIndex = 101
        Me.lblTableListID.Text = "Table List ID:"
        Me.lblTableListID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFieldListID
        '
        Me.txtFieldListID.BackColor = System.Drawing.Color.LightBlue
        Me.txtFieldListID.Enabled = False
        Me.txtFieldListID.Location = New System.Drawing.Point(248, 16)
        Me.txtFieldListID.Name = "txtFieldListID"
        Me.txtFieldListID.Size = New System.Drawing.Size(380, 20)
        Me.txtFieldListID.TabIndex = 0
        '
        'lblFieldListID
        '
        Me.lblFieldListID.Location = New System.Drawing.Point(12, 16)
        Me.lblFieldListID.Name = "lblFieldListID"
        Me.lblFieldListID.Size = New System.Drawing.Size(236, 20)
        Me.lblFieldListID.TabIndex = 101
        Me.lblFieldListID.Text = "Field List ID:"
        Me.lblFieldListID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDisplayName
        '
        Me.txtDisplayName.Location = New System.Drawing.Point(248, 100)
        Me.txtDisplayName.Name = "txtDisplayName"
        Me.txtDisplayName.Size = New System.Drawing.Size(380, 20)
        Me.txtDisplayName.TabIndex = 3
        '
        'lblDisplayName
        '
        Me.lblDisplayName.Location = New System.Drawing.Point(12, 100)
        Me.lblDisplayName.Name = "lblDisplayName"
        Me.lblDisplayName.Size = New System.Drawing.Size(236, 20)
        Me.lblDisplayName.TabIndex = 101
        Me.lblDisplayName.Text = "Display Name:"
        Me.lblDisplayName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFieldName
        '
        Me.txtFieldName.BackColor = System.Drawing.Color.LightBlue
        Me.txtFieldName.Enabled = False
        Me.txtFieldName.Location = New System.Drawing.Point(248, 72)
        Me.txtFieldName.Name = "txtFieldName"
        Me.txtFieldName.Size = New System.Drawing.Size(380, 20)
        Me.txtFieldName.TabIndex = 2
        '
        'lblFieldName
        '
        Me.lblFieldName.Location = New System.Drawing.Point(12, 72)
        Me.lblFieldName.Name = "lblFieldName"
        Me.lblFieldName.Size = New System.Drawing.Size(236, 20)
        Me.lblFieldName.TabIndex = 101
        Me.lblFieldName.Text = "Field Name:"
        Me.lblFieldName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFieldPosition
        '
        Me.txtFieldPosition.BackColor = System.Drawing.Color.LightBlue
        Me.txtFieldPosition.Enabled = False
        Me.txtFieldPosition.Location = New System.Drawing.Point(248, 156)
        Me.txtFieldPosition.Name = "txtFieldPosition"
        Me.txtFieldPosition.Size = New System.Drawing.Size(380, 20)
        Me.txtFieldPosition.TabIndex = 5
        '
        'lblFieldPosition
        '
        Me.lblFieldPosition.Location = New System.Drawing.Point(12, 156)
        Me.lblFieldPosition.Name = "lblFieldPosition"
        Me.lblFieldPosition.Size = New System.Drawing.Size(236, 20)
        Me.lblFieldPosition.TabIndex = 101
        Me.lblFieldPosition.Text = "Field Position:"
        Me.lblFieldPosition.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFieldTypeID
        '
        Me.txtFieldTypeID.BackColor = System.Drawing.Color.LightBlue
        Me.txtFieldTypeID.Enabled = False
        Me.txtFieldTypeID.Location = New System.Drawing.Point(248, 128)
        Me.txtFieldTypeID.Name = "txtFieldTypeID"
        Me.txtFieldTypeID.Size = New System.Drawing.Size(380, 20)
        Me.txtFieldTypeID.TabIndex = 4
        '
        'lblFieldTypeID
        '
        Me.lblFieldTypeID.Location = New System.Drawing.Point(12, 128)
        Me.lblFieldTypeID.Name = "lblFieldTypeID"
        Me.lblFieldTypeID.Size = New System.Drawing.Size(236, 20)
        Me.lblFieldTypeID.TabIndex = 101
        Me.lblFieldTypeID.Text = "Field Type ID:"
        Me.lblFieldTypeID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblIsRequired
        '
        Me.lblIsRequired.Location = New System.Drawing.Point(12, 212)
        Me.lblIsRequired.Name = "lblIsRequired"
        Me.lblIsRequired.Size = New System.Drawing.Size(236, 20)
        Me.lblIsRequired.TabIndex = 101
        Me.lblIsRequired.Text = "Is Required:"
        Me.lblIsRequired.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblIsVisible
        '
        Me.lblIsVisible.Location = New System.Drawing.Point(12, 184)
        Me.lblIsVisible.Name = "lblIsVisible"
        Me.lblIsVisible.Size = New System.Drawing.Size(236, 20)
        Me.lblIsVisible.TabIndex = 101
        Me.lblIsVisible.Text = "Is Visible:"
        Me.lblIsVisible.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMaximumValue
        '
        Me.txtMaximumValue.BackColor = System.Drawing.Color.LightBlue
        Me.txtMaximumValue.Enabled = False
        Me.txtMaximumValue.Location = New System.Drawing.Point(248, 324)
        Me.txtMaximumValue.Name = "txtMaximumValue"
        Me.txtMaximumValue.Size = New System.Drawing.Size(380, 20)
        Me.txtMaximumValue.TabIndex = 11
        '
        'lblMaximumValue
        '
        Me.lblMaximumValue.Location = New System.Drawing.Point(12, 324)
        Me.lblMaximumValue.Name = "lblMaximumValue"
        Me.lblMaximumValue.Size = New System.Drawing.Size(236, 20)
        Me.lblMaximumValue.TabIndex = 101
        Me.lblMaximumValue.Text = "Maximum Value:"
        Me.lblMaximumValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMinimumValue
        '
        Me.txtMinimumValue.BackColor = System.Drawing.Color.LightBlue
        Me.txtMinimumValue.Enabled = False
        Me.txtMinimumValue.Location = New System.Drawing.Point(248, 296)
        Me.txtMinimumValue.Name = "txtMinimumValue"
        Me.txtMinimumValue.Size = New System.Drawing.Size(380, 20)
        Me.txtMinimumValue.TabIndex = 10
        '
        'lblMinimumValue
        '
        Me.lblMinimumValue.Location = New System.Drawing.Point(12, 296)
        Me.lblMinimumValue.Name = "lblMinimumValue"
        Me.lblMinimumValue.Size = New System.Drawing.Size(236, 20)
        Me.lblMinimumValue.TabIndex = 101
        Me.lblMinimumValue.Text = "Minimum Value:"
        Me.lblMinimumValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDefaultValue
        '
        Me.txtDefaultValue.Location = New System.Drawing.Point(248, 268)
        Me.txtDefaultValue.Name = "txtDefaultValue"
        Me.txtDefaultValue.Size = New System.Drawing.Size(180, 20)
        Me.txtDefaultValue.TabIndex = 9
        '
        'lblDefaultValue
        '
        Me.lblDefaultValue.Location = New System.Drawing.Point(12, 268)
        Me.lblDefaultValue.Name = "lblDefaultValue"
        Me.lblDefaultValue.Size = New System.Drawing.Size(236, 20)
        Me.lblDefaultValue.TabIndex = 101
        Me.lblDefaultValue.Text = "Default Value:"
        Me.lblDefaultValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMaximumTextLength
        '
        Me.txtMaximumTextLength.BackColor = System.Drawing.Color.LightBlue
        Me.txtMaximumTextLength.Enabled = False
        Me.txtMaximumTextLength.Location = New System.Drawing.Point(248, 240)
        Me.txtMaximumTextLength.Name = "txtMaximumTextLength"
        Me.txtMaximumTextLength.Size = New System.Drawing.Size(380, 20)
        Me.txtMaximumTextLength.TabIndex = 8
        '
        'lblMaximumTextLength
        '
        Me.lblMaximumTextLength.Location = New System.Drawing.Point(12, 240)
        Me.lblMaximumTextLength.Name = "lblMaximumTextLength"
        Me.lblMaximumTextLength.Size = New System.Drawing.Size(236, 20)
        Me.lblMaximumTextLength.TabIndex = 101
        Me.lblMaximumTextLength.Text = "Maximum Text Length:"
        Me.lblMaximumTextLength.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkIsVisible
        '
        Me.chkIsVisible.AutoSize = True
        Me.chkIsVisible.Location = New System.Drawing.Point(248, 188)
        Me.chkIsVisible.Name = "chkIsVisible"
        Me.chkIsVisible.Size = New System.Drawing.Size(15, 14)
        Me.chkIsVisible.TabIndex = 6
        Me.chkIsVisible.UseVisualStyleBackColor = True
        '
        'chkIsRequired
        '
        Me.chkIsRequired.AutoSize = True
        Me.chkIsRequired.Location = New System.Drawing.Point(248, 216)
        Me.chkIsRequired.Name = "chkIsRequired"
        Me.chkIsRequired.Size = New System.Drawing.Size(15, 14)
        Me.chkIsRequired.TabIndex = 7
        Me.chkIsRequired.UseVisualStyleBackColor = True
        '
        'cboDefaultValue
        '
        Me.cboDefaultValue.DeleteKeyEnabled = True
        Me.cboDefaultValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefaultValue.FormattingEnabled = True
        Me.cboDefaultValue.InsertKeyEnabled = True
        Me.cboDefaultValue.Location = New System.Drawing.Point(448, 268)
        Me.cboDefaultValue.Name = "cboDefaultValue"
        Me.cboDefaultValue.NameField = Nothing
        Me.cboDefaultValue.Size = New System.Drawing.Size(180, 21)
        Me.cboDefaultValue.SortByName = False
        Me.cboDefaultValue.TabIndex = 102
        Me.cboDefaultValue.TableName = Nothing
        Me.cboDefaultValue.ValueField = Nothing
        Me.cboDefaultValue.WhereClause = Nothing
        '
        'frmCustomizeEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(644, 415)
        Me.ControlBox = False
        Me.Controls.Add(Me.cboDefaultValue)
        Me.Controls.Add(Me.chkIsRequired)
        Me.Controls.Add(Me.chkIsVisible)
        Me.Controls.Add(Me.txtMaximumValue)
        Me.Controls.Add(Me.lblMaximumValue)
        Me.Controls.Add(Me.txtMinimumValue)
        Me.Controls.Add(Me.lblMinimumValue)
        Me.Controls.Add(Me.txtDefaultValue)
        Me.Controls.Add(Me.lblDefaultValue)
        Me.Controls.Add(Me.txtMaximumTextLength)
        Me.Controls.Add(Me.lblMaximumTextLength)
        Me.Controls.Add(Me.lblIsRequired)
        Me.Controls.Add(Me.lblIsVisible)
        Me.Controls.Add(Me.txtFieldPosition)
        Me.Controls.Add(Me.lblFieldPosition)
        Me.Controls.Add(Me.txtFieldTypeID)
        Me.Controls.Add(Me.lblFieldTypeID)
        Me.Controls.Add(Me.txtDisplayName)
        Me.Controls.Add(Me.lblDisplayName)
        Me.Controls.Add(Me.txtFieldName)
        Me.Controls.Add(Me.lblFieldName)
        Me.Controls.Add(Me.txtTableListID)
        Me.Controls.Add(Me.lblTableListID)
        Me.Controls.Add(Me.txtFieldListID)
        Me.Controls.Add(Me.lblFieldListID)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomizeEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Customize Edit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents txtTableListID As System.Windows.Forms.TextBox
    Friend WithEvents lblTableListID As System.Windows.Forms.Label
    Friend WithEvents txtFieldListID As System.Windows.Forms.TextBox
    Friend WithEvents lblFieldListID As System.Windows.Forms.Label
    Friend WithEvents txtDisplayName As System.Windows.Forms.TextBox
    Friend WithEvents lblDisplayName As System.Windows.Forms.Label
    Friend WithEvents txtFieldName As System.Windows.Forms.TextBox
    Friend WithEvents lblFieldName As System.Windows.Forms.Label
    Friend WithEvents txtFieldPosition As System.Windows.Forms.TextBox
    Friend WithEvents lblFieldPosition As System.Windows.Forms.Label
    Friend WithEvents txtFieldTypeID As System.Windows.Forms.TextBox
    Friend WithEvents lblFieldTypeID As System.Windows.Forms.Label
    Friend WithEvents lblIsRequired As System.Windows.Forms.Label
    Friend WithEvents lblIsVisible As System.Windows.Forms.Label
    Friend WithEvents txtMaximumValue As System.Windows.Forms.TextBox
    Friend WithEvents lblMaximumValue As System.Windows.Forms.Label
    Friend WithEvents txtMinimumValue As System.Windows.Forms.TextBox
    Friend WithEvents lblMinimumValue As System.Windows.Forms.Label
    Friend WithEvents txtDefaultValue As System.Windows.Forms.TextBox
    Friend WithEvents lblDefaultValue As System.Windows.Forms.Label
    Friend WithEvents txtMaximumTextLength As System.Windows.Forms.TextBox
    Friend WithEvents lblMaximumTextLength As System.Windows.Forms.Label
    Friend WithEvents chkIsVisible As System.Windows.Forms.CheckBox
    Friend WithEvents chkIsRequired As System.Windows.Forms.CheckBox
    Friend WithEvents cboDefaultValue As cboEx
End Class
