<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmList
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
        Me.lstMain = New System.Windows.Forms.ListBox()
        Me.cmdEditSelectedItem = New System.Windows.Forms.Button()
        Me.cmdAddNewItem = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblSearchTerm = New System.Windows.Forms.Label()
        Me.lblIncludeRecords = New System.Windows.Forms.Label()
        Me.txtSearchTerm = New System.Windows.Forms.TextBox()
        Me.cboShowRecords = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'lstMain
        '
        Me.lstMain.FormattingEnabled = True
        Me.lstMain.Location = New System.Drawing.Point(16, 44)
        Me.lstMain.Margin = New System.Windows.Forms.Padding(2)
        Me.lstMain.Name = "lstMain"
        Me.lstMain.Size = New System.Drawing.Size(459, 355)
        Me.lstMain.TabIndex = 0
        '
        'cmdEditSelectedItem
        '
        Me.cmdEditSelectedItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditSelectedItem.Location = New System.Drawing.Point(16, 412)
        Me.cmdEditSelectedItem.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdEditSelectedItem.Name = "cmdEditSelectedItem"
        Me.cmdEditSelectedItem.Size = New System.Drawing.Size(122, 43)
        Me.cmdEditSelectedItem.TabIndex = 1
        Me.cmdEditSelectedItem.Text = "Edit Selected Item"
        Me.cmdEditSelectedItem.UseVisualStyleBackColor = True
        '
        'cmdAddNewItem
        '
        Me.cmdAddNewItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddNewItem.Location = New System.Drawing.Point(184, 412)
        Me.cmdAddNewItem.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdAddNewItem.Name = "cmdAddNewItem"
        Me.cmdAddNewItem.Size = New System.Drawing.Size(122, 43)
        Me.cmdAddNewItem.TabIndex = 2
        Me.cmdAddNewItem.Text = "Add New Item"
        Me.cmdAddNewItem.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.Location = New System.Drawing.Point(352, 412)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(122, 43)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatus.ForeColor = System.Drawing.Color.Green
        Me.lblStatus.Location = New System.Drawing.Point(148, 12)
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(195, 20)
        Me.lblStatus.TabIndex = 11
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSearchTerm
        '
        Me.lblSearchTerm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearchTerm.ForeColor = System.Drawing.Color.Blue
        Me.lblSearchTerm.Location = New System.Drawing.Point(16, 470)
        Me.lblSearchTerm.Name = "lblSearchTerm"
        Me.lblSearchTerm.Size = New System.Drawing.Size(220, 16)
        Me.lblSearchTerm.TabIndex = 12
        Me.lblSearchTerm.Text = "Search Term:"
        '
        'lblIncludeRecords
        '
        Me.lblIncludeRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIncludeRecords.ForeColor = System.Drawing.Color.Green
        Me.lblIncludeRecords.Location = New System.Drawing.Point(252, 470)
        Me.lblIncludeRecords.Name = "lblIncludeRecords"
        Me.lblIncludeRecords.Size = New System.Drawing.Size(224, 16)
        Me.lblIncludeRecords.TabIndex = 0
        Me.lblIncludeRecords.Text = "Show Records Where Search Term:"
        '
        'txtSearchTerm
        '
        Me.txtSearchTerm.Location = New System.Drawing.Point(16, 484)
        Me.txtSearchTerm.Name = "txtSearchTerm"
        Me.txtSearchTerm.Size = New System.Drawing.Size(220, 20)
        Me.txtSearchTerm.TabIndex = 4
        '
        'cboShowRecords
        '
        Me.cboShowRecords.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShowRecords.FormattingEnabled = True
        Me.cboShowRecords.Location = New System.Drawing.Point(256, 484)
        Me.cboShowRecords.Name = "cboShowRecords"
        Me.cboShowRecords.Size = New System.Drawing.Size(216, 21)
        Me.cboShowRecords.TabIndex = 5
        '
        'frmList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(488, 521)
        Me.ControlBox = False
        Me.Controls.Add(Me.lstMain)
        Me.Controls.Add(Me.cboShowRecords)
        Me.Controls.Add(Me.txtSearchTerm)
        Me.Controls.Add(Me.lblIncludeRecords)
        Me.Controls.Add(Me.lblSearchTerm)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdAddNewItem)
        Me.Controls.Add(Me.cmdEditSelectedItem)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "List"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstMain As ListBox
    Friend WithEvents cmdEditSelectedItem As Button
    Friend WithEvents cmdAddNewItem As Button
    Friend WithEvents cmdExit As Button
    Friend WithEvents lblStatus As Label
    Friend WithEvents lblSearchTerm As Label
    Friend WithEvents lblIncludeRecords As Label
    Friend WithEvents txtSearchTerm As TextBox
    Friend WithEvents cboShowRecords As ComboBox
End Class
