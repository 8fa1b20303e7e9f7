<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEdit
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
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdSaveAndContinue = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.lstSub = New System.Windows.Forms.ListBox()
        Me.pnlSub = New System.Windows.Forms.Panel()
        Me.cmdSubEdit = New System.Windows.Forms.Button()
        Me.cmdSubAdd = New System.Windows.Forms.Button()
        Me.lblSub = New System.Windows.Forms.Label()
        Me.cmdMarkAsCompleted = New System.Windows.Forms.Button()
        Me.cmdGenerateList = New System.Windows.Forms.Button()
        Me.cmdExportList = New System.Windows.Forms.Button()
        Me.cmdClearList = New System.Windows.Forms.Button()
        Me.pnlMain.SuspendLayout()
        Me.pnlSub.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.AutoScroll = True
        Me.pnlMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMain.Controls.Add(Me.TextBox2)
        Me.pnlMain.Controls.Add(Me.Label2)
        Me.pnlMain.Controls.Add(Me.TextBox1)
        Me.pnlMain.Controls.Add(Me.Label1)
        Me.pnlMain.Location = New System.Drawing.Point(16, 16)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(658, 386)
        Me.pnlMain.TabIndex = 0
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(248, 36)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(380, 20)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.Text = "TextBox2"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(236, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Label2:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(248, 8)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(380, 20)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = "TextBox1"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(236, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdSave
        '
        Me.cmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.Blue
        Me.cmdSave.Location = New System.Drawing.Point(16, 416)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(122, 40)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdSaveAndContinue
        '
        Me.cmdSaveAndContinue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveAndContinue.ForeColor = System.Drawing.Color.RoyalBlue
        Me.cmdSaveAndContinue.Location = New System.Drawing.Point(176, 416)
        Me.cmdSaveAndContinue.Name = "cmdSaveAndContinue"
        Me.cmdSaveAndContinue.Size = New System.Drawing.Size(122, 40)
        Me.cmdSaveAndContinue.TabIndex = 2
        Me.cmdSaveAndContinue.Text = "Save + Continue"
        Me.cmdSaveAndContinue.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.Green
        Me.cmdCancel.Location = New System.Drawing.Point(16, 480)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(122, 40)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.ForeColor = System.Drawing.Color.Red
        Me.cmdDelete.Location = New System.Drawing.Point(176, 480)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(122, 40)
        Me.cmdDelete.TabIndex = 4
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'lstSub
        '
        Me.lstSub.FormattingEnabled = True
        Me.lstSub.Location = New System.Drawing.Point(8, 24)
        Me.lstSub.Name = "lstSub"
        Me.lstSub.Size = New System.Drawing.Size(248, 69)
        Me.lstSub.TabIndex = 5
        '
        'pnlSub
        '
        Me.pnlSub.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSub.Controls.Add(Me.cmdSubEdit)
        Me.pnlSub.Controls.Add(Me.cmdSubAdd)
        Me.pnlSub.Controls.Add(Me.lblSub)
        Me.pnlSub.Controls.Add(Me.lstSub)
        Me.pnlSub.Location = New System.Drawing.Point(336, 416)
        Me.pnlSub.Name = "pnlSub"
        Me.pnlSub.Size = New System.Drawing.Size(338, 104)
        Me.pnlSub.TabIndex = 6
        '
        'cmdSubEdit
        '
        Me.cmdSubEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSubEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSubEdit.Location = New System.Drawing.Point(268, 64)
        Me.cmdSubEdit.Name = "cmdSubEdit"
        Me.cmdSubEdit.Size = New System.Drawing.Size(61, 25)
        Me.cmdSubEdit.TabIndex = 8
        Me.cmdSubEdit.Text = "Edit"
        Me.cmdSubEdit.UseVisualStyleBackColor = True
        '
        'cmdSubAdd
        '
        Me.cmdSubAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSubAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSubAdd.Location = New System.Drawing.Point(268, 28)
        Me.cmdSubAdd.Name = "cmdSubAdd"
        Me.cmdSubAdd.Size = New System.Drawing.Size(61, 25)
        Me.cmdSubAdd.TabIndex = 7
        Me.cmdSubAdd.Text = "Add"
        Me.cmdSubAdd.UseVisualStyleBackColor = True
        '
        'lblSub
        '
        Me.lblSub.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSub.Location = New System.Drawing.Point(8, 8)
        Me.lblSub.Name = "lblSub"
        Me.lblSub.Size = New System.Drawing.Size(316, 16)
        Me.lblSub.TabIndex = 6
        '
        'cmdMarkAsCompleted
        '
        Me.cmdMarkAsCompleted.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMarkAsCompleted.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMarkAsCompleted.Location = New System.Drawing.Point(524, 352)
        Me.cmdMarkAsCompleted.Name = "cmdMarkAsCompleted"
        Me.cmdMarkAsCompleted.Size = New System.Drawing.Size(130, 40)
        Me.cmdMarkAsCompleted.TabIndex = 15
        Me.cmdMarkAsCompleted.Text = "Mark as Completed"
        Me.cmdMarkAsCompleted.UseVisualStyleBackColor = True
        Me.cmdMarkAsCompleted.Visible = False
        '
        'cmdGenerateList
        '
        Me.cmdGenerateList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGenerateList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGenerateList.Location = New System.Drawing.Point(36, 352)
        Me.cmdGenerateList.Name = "cmdGenerateList"
        Me.cmdGenerateList.Size = New System.Drawing.Size(130, 40)
        Me.cmdGenerateList.TabIndex = 12
        Me.cmdGenerateList.Text = "Generate List"
        Me.cmdGenerateList.UseVisualStyleBackColor = True
        Me.cmdGenerateList.Visible = False
        '
        'cmdExportList
        '
        Me.cmdExportList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExportList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExportList.Location = New System.Drawing.Point(364, 352)
        Me.cmdExportList.Name = "cmdExportList"
        Me.cmdExportList.Size = New System.Drawing.Size(130, 40)
        Me.cmdExportList.TabIndex = 14
        Me.cmdExportList.Text = "Export List"
        Me.cmdExportList.UseVisualStyleBackColor = True
        Me.cmdExportList.Visible = False
        '
        'cmdClearList
        '
        Me.cmdClearList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClearList.Location = New System.Drawing.Point(196, 352)
        Me.cmdClearList.Name = "cmdClearList"
        Me.cmdClearList.Size = New System.Drawing.Size(130, 40)
        Me.cmdClearList.TabIndex = 13
        Me.cmdClearList.Text = "Clear List"
        Me.cmdClearList.UseVisualStyleBackColor = True
        Me.cmdClearList.Visible = False
        '
        'frmEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(688, 535)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlSub)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSaveAndContinue)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.cmdMarkAsCompleted)
        Me.Controls.Add(Me.cmdGenerateList)
        Me.Controls.Add(Me.cmdExportList)
        Me.Controls.Add(Me.cmdClearList)
        Me.Name = "frmEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmEdit"
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.pnlSub.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdSaveAndContinue As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents lstSub As System.Windows.Forms.ListBox
    Friend WithEvents pnlSub As System.Windows.Forms.Panel
    Friend WithEvents cmdSubEdit As System.Windows.Forms.Button
    Friend WithEvents cmdSubAdd As System.Windows.Forms.Button
    Friend WithEvents lblSub As System.Windows.Forms.Label
    Friend WithEvents cmdMarkAsCompleted As System.Windows.Forms.Button
    Friend WithEvents cmdGenerateList As System.Windows.Forms.Button
    Friend WithEvents cmdExportList As System.Windows.Forms.Button
    Friend WithEvents cmdClearList As System.Windows.Forms.Button
End Class
