<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImport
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
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdImportData = New System.Windows.Forms.Button
        Me.lblImportFile = New System.Windows.Forms.Label
        Me.cmdSelectFile = New System.Windows.Forms.Button
        Me.lblImportFileSpec = New System.Windows.Forms.Label
        Me.lvwMain = New System.Windows.Forms.ListView
        Me.lblColumnHeaderRows = New System.Windows.Forms.Label
        Me.cboColumnHeaderRows = New System.Windows.Forms.ComboBox
        Me.cboManufacturer = New System.Windows.Forms.ComboBox
        Me.lblManufacturer = New System.Windows.Forms.Label
        Me.cboManufacturerStockNumber = New System.Windows.Forms.ComboBox
        Me.lblManufacturerStockNumber = New System.Windows.Forms.Label
        Me.cboReportingMark = New System.Windows.Forms.ComboBox
        Me.lblReportingMark = New System.Windows.Forms.Label
        Me.cboRoadNumber = New System.Windows.Forms.ComboBox
        Me.lblRoadNumber = New System.Windows.Forms.Label
        Me.cboRollingStockType = New System.Windows.Forms.ComboBox
        Me.lblRollingStockType = New System.Windows.Forms.Label
        Me.cboScale = New System.Windows.Forms.ComboBox
        Me.lblScale = New System.Windows.Forms.Label
        Me.cboNotes = New System.Windows.Forms.ComboBox
        Me.lblNotes = New System.Windows.Forms.Label
        Me.lblDivider = New System.Windows.Forms.Label
        Me.lblWorksheet = New System.Windows.Forms.Label
        Me.cboWorksheet = New System.Windows.Forms.ComboBox
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.chkDeleteExisting = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(600, 416)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(124, 40)
        Me.cmdExit.TabIndex = 14
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdImportData
        '
        Me.cmdImportData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImportData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImportData.Location = New System.Drawing.Point(16, 416)
        Me.cmdImportData.Name = "cmdImportData"
        Me.cmdImportData.Size = New System.Drawing.Size(124, 40)
        Me.cmdImportData.TabIndex = 12
        Me.cmdImportData.Text = "Import Data"
        Me.cmdImportData.UseVisualStyleBackColor = True
        '
        'lblImportFile
        '
        Me.lblImportFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportFile.ForeColor = System.Drawing.Color.Blue
        Me.lblImportFile.Location = New System.Drawing.Point(16, 14)
        Me.lblImportFile.Name = "lblImportFile"
        Me.lblImportFile.Size = New System.Drawing.Size(74, 20)
        Me.lblImportFile.TabIndex = 6
        Me.lblImportFile.Text = "Import File:"
        Me.lblImportFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdSelectFile
        '
        Me.cmdSelectFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectFile.Location = New System.Drawing.Point(604, 12)
        Me.cmdSelectFile.Name = "cmdSelectFile"
        Me.cmdSelectFile.Size = New System.Drawing.Size(122, 24)
        Me.cmdSelectFile.TabIndex = 0
        Me.cmdSelectFile.Text = "Select File"
        Me.cmdSelectFile.UseVisualStyleBackColor = True
        '
        'lblImportFileSpec
        '
        Me.lblImportFileSpec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblImportFileSpec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportFileSpec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImportFileSpec.Location = New System.Drawing.Point(92, 14)
        Me.lblImportFileSpec.Name = "lblImportFileSpec"
        Me.lblImportFileSpec.Size = New System.Drawing.Size(500, 20)
        Me.lblImportFileSpec.TabIndex = 8
        Me.lblImportFileSpec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lvwMain
        '
        Me.lvwMain.GridLines = True
        Me.lvwMain.HideSelection = False
        Me.lvwMain.Location = New System.Drawing.Point(16, 80)
        Me.lvwMain.Name = "lvwMain"
        Me.lvwMain.ShowItemToolTips = True
        Me.lvwMain.Size = New System.Drawing.Size(708, 148)
        Me.lvwMain.TabIndex = 2
        Me.lvwMain.UseCompatibleStateImageBehavior = False
        Me.lvwMain.View = System.Windows.Forms.View.Details
        '
        'lblColumnHeaderRows
        '
        Me.lblColumnHeaderRows.ForeColor = System.Drawing.Color.Red
        Me.lblColumnHeaderRows.Location = New System.Drawing.Point(12, 240)
        Me.lblColumnHeaderRows.Name = "lblColumnHeaderRows"
        Me.lblColumnHeaderRows.Size = New System.Drawing.Size(296, 20)
        Me.lblColumnHeaderRows.TabIndex = 10
        Me.lblColumnHeaderRows.Text = "Number of rows used by column headers (won't be imported):"
        Me.lblColumnHeaderRows.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboColumnHeaderRows
        '
        Me.cboColumnHeaderRows.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColumnHeaderRows.FormattingEnabled = True
        Me.cboColumnHeaderRows.Location = New System.Drawing.Point(308, 240)
        Me.cboColumnHeaderRows.Name = "cboColumnHeaderRows"
        Me.cboColumnHeaderRows.Size = New System.Drawing.Size(232, 21)
        Me.cboColumnHeaderRows.TabIndex = 3
        '
        'cboManufacturer
        '
        Me.cboManufacturer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboManufacturer.FormattingEnabled = True
        Me.cboManufacturer.Location = New System.Drawing.Point(268, 288)
        Me.cboManufacturer.Name = "cboManufacturer"
        Me.cboManufacturer.Size = New System.Drawing.Size(100, 21)
        Me.cboManufacturer.TabIndex = 4
        '
        'lblManufacturer
        '
        Me.lblManufacturer.Location = New System.Drawing.Point(20, 288)
        Me.lblManufacturer.Name = "lblManufacturer"
        Me.lblManufacturer.Size = New System.Drawing.Size(248, 20)
        Me.lblManufacturer.TabIndex = 12
        Me.lblManufacturer.Text = "Column to import Manufacturer from:"
        Me.lblManufacturer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboManufacturerStockNumber
        '
        Me.cboManufacturerStockNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboManufacturerStockNumber.FormattingEnabled = True
        Me.cboManufacturerStockNumber.Location = New System.Drawing.Point(268, 320)
        Me.cboManufacturerStockNumber.Name = "cboManufacturerStockNumber"
        Me.cboManufacturerStockNumber.Size = New System.Drawing.Size(100, 21)
        Me.cboManufacturerStockNumber.TabIndex = 5
        '
        'lblManufacturerStockNumber
        '
        Me.lblManufacturerStockNumber.Location = New System.Drawing.Point(20, 320)
        Me.lblManufacturerStockNumber.Name = "lblManufacturerStockNumber"
        Me.lblManufacturerStockNumber.Size = New System.Drawing.Size(248, 20)
        Me.lblManufacturerStockNumber.TabIndex = 14
        Me.lblManufacturerStockNumber.Text = "Column to import Manufacturer Stock Number from:"
        Me.lblManufacturerStockNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboReportingMark
        '
        Me.cboReportingMark.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportingMark.FormattingEnabled = True
        Me.cboReportingMark.Location = New System.Drawing.Point(268, 352)
        Me.cboReportingMark.Name = "cboReportingMark"
        Me.cboReportingMark.Size = New System.Drawing.Size(100, 21)
        Me.cboReportingMark.TabIndex = 6
        '
        'lblReportingMark
        '
        Me.lblReportingMark.Location = New System.Drawing.Point(20, 352)
        Me.lblReportingMark.Name = "lblReportingMark"
        Me.lblReportingMark.Size = New System.Drawing.Size(248, 20)
        Me.lblReportingMark.TabIndex = 16
        Me.lblReportingMark.Text = "Column to import Reporting Mark from:"
        Me.lblReportingMark.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboRoadNumber
        '
        Me.cboRoadNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRoadNumber.FormattingEnabled = True
        Me.cboRoadNumber.Location = New System.Drawing.Point(268, 384)
        Me.cboRoadNumber.Name = "cboRoadNumber"
        Me.cboRoadNumber.Size = New System.Drawing.Size(100, 21)
        Me.cboRoadNumber.TabIndex = 7
        '
        'lblRoadNumber
        '
        Me.lblRoadNumber.Location = New System.Drawing.Point(20, 384)
        Me.lblRoadNumber.Name = "lblRoadNumber"
        Me.lblRoadNumber.Size = New System.Drawing.Size(248, 20)
        Me.lblRoadNumber.TabIndex = 18
        Me.lblRoadNumber.Text = "Column to import Road Number from:"
        Me.lblRoadNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboRollingStockType
        '
        Me.cboRollingStockType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRollingStockType.FormattingEnabled = True
        Me.cboRollingStockType.Location = New System.Drawing.Point(624, 288)
        Me.cboRollingStockType.Name = "cboRollingStockType"
        Me.cboRollingStockType.Size = New System.Drawing.Size(100, 21)
        Me.cboRollingStockType.TabIndex = 8
        '
        'lblRollingStockType
        '
        Me.lblRollingStockType.Location = New System.Drawing.Point(420, 288)
        Me.lblRollingStockType.Name = "lblRollingStockType"
        Me.lblRollingStockType.Size = New System.Drawing.Size(204, 20)
        Me.lblRollingStockType.TabIndex = 20
        Me.lblRollingStockType.Text = "Column to import Rolling Stock Type from:"
        Me.lblRollingStockType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboScale
        '
        Me.cboScale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScale.FormattingEnabled = True
        Me.cboScale.Location = New System.Drawing.Point(624, 320)
        Me.cboScale.Name = "cboScale"
        Me.cboScale.Size = New System.Drawing.Size(100, 21)
        Me.cboScale.TabIndex = 9
        '
        'lblScale
        '
        Me.lblScale.Location = New System.Drawing.Point(420, 320)
        Me.lblScale.Name = "lblScale"
        Me.lblScale.Size = New System.Drawing.Size(204, 20)
        Me.lblScale.TabIndex = 22
        Me.lblScale.Text = "Column to import Scale from:"
        Me.lblScale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboNotes
        '
        Me.cboNotes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNotes.FormattingEnabled = True
        Me.cboNotes.Location = New System.Drawing.Point(624, 352)
        Me.cboNotes.Name = "cboNotes"
        Me.cboNotes.Size = New System.Drawing.Size(100, 21)
        Me.cboNotes.TabIndex = 10
        '
        'lblNotes
        '
        Me.lblNotes.Location = New System.Drawing.Point(420, 352)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(204, 20)
        Me.lblNotes.TabIndex = 24
        Me.lblNotes.Text = "Column to import Notes from:"
        Me.lblNotes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDivider
        '
        Me.lblDivider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDivider.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDivider.Location = New System.Drawing.Point(16, 273)
        Me.lblDivider.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDivider.Name = "lblDivider"
        Me.lblDivider.Size = New System.Drawing.Size(708, 2)
        Me.lblDivider.TabIndex = 26
        '
        'lblWorksheet
        '
        Me.lblWorksheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWorksheet.ForeColor = System.Drawing.Color.Blue
        Me.lblWorksheet.Location = New System.Drawing.Point(16, 44)
        Me.lblWorksheet.Name = "lblWorksheet"
        Me.lblWorksheet.Size = New System.Drawing.Size(76, 20)
        Me.lblWorksheet.TabIndex = 27
        Me.lblWorksheet.Text = "Worksheet:"
        Me.lblWorksheet.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboWorksheet
        '
        Me.cboWorksheet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWorksheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboWorksheet.FormattingEnabled = True
        Me.cboWorksheet.Location = New System.Drawing.Point(92, 42)
        Me.cboWorksheet.Name = "cboWorksheet"
        Me.cboWorksheet.Size = New System.Drawing.Size(280, 24)
        Me.cboWorksheet.TabIndex = 1
        '
        'cmdHelp
        '
        Me.cmdHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(308, 416)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(124, 40)
        Me.cmdHelp.TabIndex = 13
        Me.cmdHelp.Text = "Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'chkDeleteExisting
        '
        Me.chkDeleteExisting.AutoSize = True
        Me.chkDeleteExisting.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDeleteExisting.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDeleteExisting.ForeColor = System.Drawing.Color.Red
        Me.chkDeleteExisting.Location = New System.Drawing.Point(478, 386)
        Me.chkDeleteExisting.Name = "chkDeleteExisting"
        Me.chkDeleteExisting.Size = New System.Drawing.Size(160, 17)
        Me.chkDeleteExisting.TabIndex = 11
        Me.chkDeleteExisting.Text = "Delete existing records:"
        Me.chkDeleteExisting.UseVisualStyleBackColor = True
        '
        'frmImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(739, 470)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkDeleteExisting)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cboWorksheet)
        Me.Controls.Add(Me.lblWorksheet)
        Me.Controls.Add(Me.lblDivider)
        Me.Controls.Add(Me.cboNotes)
        Me.Controls.Add(Me.lblNotes)
        Me.Controls.Add(Me.cboScale)
        Me.Controls.Add(Me.lblScale)
        Me.Controls.Add(Me.cboRollingStockType)
        Me.Controls.Add(Me.lblRollingStockType)
        Me.Controls.Add(Me.cboRoadNumber)
        Me.Controls.Add(Me.lblRoadNumber)
        Me.Controls.Add(Me.cboReportingMark)
        Me.Controls.Add(Me.lblReportingMark)
        Me.Controls.Add(Me.cboManufacturerStockNumber)
        Me.Controls.Add(Me.lblManufacturerStockNumber)
        Me.Controls.Add(Me.cboManufacturer)
        Me.Controls.Add(Me.lblManufacturer)
        Me.Controls.Add(Me.cboColumnHeaderRows)
        Me.Controls.Add(Me.lblColumnHeaderRows)
        Me.Controls.Add(Me.lvwMain)
        Me.Controls.Add(Me.lblImportFileSpec)
        Me.Controls.Add(Me.cmdSelectFile)
        Me.Controls.Add(Me.lblImportFile)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdImportData)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdImportData As System.Windows.Forms.Button
    Friend WithEvents lblImportFile As System.Windows.Forms.Label
    Friend WithEvents cmdSelectFile As System.Windows.Forms.Button
    Friend WithEvents lblImportFileSpec As System.Windows.Forms.Label
    Friend WithEvents lvwMain As System.Windows.Forms.ListView
    Friend WithEvents lblColumnHeaderRows As System.Windows.Forms.Label
    Friend WithEvents cboColumnHeaderRows As System.Windows.Forms.ComboBox
    Friend WithEvents cboManufacturer As System.Windows.Forms.ComboBox
    Friend WithEvents lblManufacturer As System.Windows.Forms.Label
    Friend WithEvents cboManufacturerStockNumber As System.Windows.Forms.ComboBox
    Friend WithEvents lblManufacturerStockNumber As System.Windows.Forms.Label
    Friend WithEvents cboReportingMark As System.Windows.Forms.ComboBox
    Friend WithEvents lblReportingMark As System.Windows.Forms.Label
    Friend WithEvents cboRoadNumber As System.Windows.Forms.ComboBox
    Friend WithEvents lblRoadNumber As System.Windows.Forms.Label
    Friend WithEvents cboRollingStockType As System.Windows.Forms.ComboBox
    Friend WithEvents lblRollingStockType As System.Windows.Forms.Label
    Friend WithEvents cboScale As System.Windows.Forms.ComboBox
    Friend WithEvents lblScale As System.Windows.Forms.Label
    Friend WithEvents cboNotes As System.Windows.Forms.ComboBox
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents lblDivider As System.Windows.Forms.Label
    Friend WithEvents lblWorksheet As System.Windows.Forms.Label
    Friend WithEvents cboWorksheet As System.Windows.Forms.ComboBox
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents chkDeleteExisting As System.Windows.Forms.CheckBox
End Class
