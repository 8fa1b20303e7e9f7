<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomizeList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomizeList))
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdEditSelectedItem = New System.Windows.Forms.Button()
        Me.lstMain = New System.Windows.Forms.ListBox()
        Me.cmdUp = New System.Windows.Forms.Button()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.Location = New System.Drawing.Point(196, 340)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(122, 43)
        Me.cmdExit.TabIndex = 2
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdEditSelectedItem
        '
        Me.cmdEditSelectedItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditSelectedItem.Location = New System.Drawing.Point(12, 340)
        Me.cmdEditSelectedItem.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdEditSelectedItem.Name = "cmdEditSelectedItem"
        Me.cmdEditSelectedItem.Size = New System.Drawing.Size(122, 43)
        Me.cmdEditSelectedItem.TabIndex = 1
        Me.cmdEditSelectedItem.Text = "Edit Selected Item"
        Me.cmdEditSelectedItem.UseVisualStyleBackColor = True
        '
        'lstMain
        '
        Me.lstMain.FormattingEnabled = True
        Me.lstMain.Location = New System.Drawing.Point(12, 12)
        Me.lstMain.Margin = New System.Windows.Forms.Padding(2)
        Me.lstMain.Name = "lstMain"
        Me.lstMain.Size = New System.Drawing.Size(304, 316)
        Me.lstMain.TabIndex = 0
        '
        'cmdUp
        '
        Me.cmdUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUp.Image = CType(resources.GetObject("cmdUp.Image"), System.Drawing.Image)
        Me.cmdUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdUp.Location = New System.Drawing.Point(324, 12)
        Me.cmdUp.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(144, 44)
        Me.cmdUp.TabIndex = 3
        Me.cmdUp.Text = "Move Item Up"
        Me.cmdUp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdUp.UseVisualStyleBackColor = True
        '
        'cmdDown
        '
        Me.cmdDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDown.Image = CType(resources.GetObject("cmdDown.Image"), System.Drawing.Image)
        Me.cmdDown.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDown.Location = New System.Drawing.Point(324, 284)
        Me.cmdDown.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(144, 44)
        Me.cmdDown.TabIndex = 4
        Me.cmdDown.Text = "Move Item Down"
        Me.cmdDown.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdDown.UseVisualStyleBackColor = True
        '
        'frmCustomizeList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(481, 398)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdDown)
        Me.Controls.Add(Me.cmdUp)
        Me.Controls.Add(Me.lstMain)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdEditSelectedItem)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomizeList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Customize Rolling Stock Fields"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmdExit As Button
    Friend WithEvents cmdEditSelectedItem As Button
    Friend WithEvents lstMain As ListBox
    Friend WithEvents cmdUp As Button
    Friend WithEvents cmdDown As Button
End Class
