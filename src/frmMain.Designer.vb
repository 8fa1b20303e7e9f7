<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.lvwMain = New System.Windows.Forms.ListView()
        Me.cmdEditSelectedRollingStock = New System.Windows.Forms.Button()
        Me.cmdAddNewRollingStock = New System.Windows.Forms.Button()
        Me.gbxSelectionCriteria = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdResetColumnWidths = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.cmdArticlesAndBooks = New System.Windows.Forms.Button()
        Me.cmdLayouts = New System.Windows.Forms.Button()
        Me.cmdListMaintenance = New System.Windows.Forms.Button()
        Me.cmdReportsAndDataExports = New System.Windows.Forms.Button()
        Me.cmdDataImports = New System.Windows.Forms.Button()
        Me.cmdCustomize = New System.Windows.Forms.Button()
        Me.cmdSystemSettings = New System.Windows.Forms.Button()
        Me.cmdAbout = New System.Windows.Forms.Button()
        Me.cmdViewManual = New System.Windows.Forms.Button()
        Me.cmdSwitchListsAndConsists = New System.Windows.Forms.Button()
        Me.cmdLicense = New System.Windows.Forms.Button()
        Me.lblDivider = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdRestoreData = New System.Windows.Forms.Button()
        Me.cmdBackupData = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdInquiries = New System.Windows.Forms.Button()
        Me.cboSoldStatus = New TrainDBPlus.cboEx()
        Me.cboYardLocation = New TrainDBPlus.cboEx()
        Me.cboRollingStockType = New TrainDBPlus.cboEx()
        Me.cboReportingMark = New TrainDBPlus.cboEx()
        Me.gbxSelectionCriteria.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvwMain
        '
        Me.lvwMain.BackColor = System.Drawing.SystemColors.Window
        Me.lvwMain.FullRowSelect = True
        Me.lvwMain.GridLines = True
        Me.lvwMain.HideSelection = False
        Me.lvwMain.Location = New System.Drawing.Point(13, 90)
        Me.lvwMain.MultiSelect = False
        Me.lvwMain.Name = "lvwMain"
        Me.lvwMain.ShowItemToolTips = True
        Me.lvwMain.Size = New System.Drawing.Size(521, 368)
        Me.lvwMain.TabIndex = 4
        Me.lvwMain.UseCompatibleStateImageBehavior = False
        Me.lvwMain.View = System.Windows.Forms.View.Details
        '
        'cmdEditSelectedRollingStock
        '
        Me.cmdEditSelectedRollingStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditSelectedRollingStock.Location = New System.Drawing.Point(12, 469)
        Me.cmdEditSelectedRollingStock.Name = "cmdEditSelectedRollingStock"
        Me.cmdEditSelectedRollingStock.Size = New System.Drawing.Size(170, 40)
        Me.cmdEditSelectedRollingStock.TabIndex = 5
        Me.cmdEditSelectedRollingStock.Text = "Edit Selected Rolling Stock"
        Me.cmdEditSelectedRollingStock.UseVisualStyleBackColor = True
        '
        'cmdAddNewRollingStock
        '
        Me.cmdAddNewRollingStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddNewRollingStock.Location = New System.Drawing.Point(363, 469)
        Me.cmdAddNewRollingStock.Name = "cmdAddNewRollingStock"
        Me.cmdAddNewRollingStock.Size = New System.Drawing.Size(170, 40)
        Me.cmdAddNewRollingStock.TabIndex = 7
        Me.cmdAddNewRollingStock.Text = "Add New Rolling Stock"
        Me.cmdAddNewRollingStock.UseVisualStyleBackColor = True
        '
        'gbxSelectionCriteria
        '
        Me.gbxSelectionCriteria.BackColor = System.Drawing.SystemColors.Control
        Me.gbxSelectionCriteria.Controls.Add(Me.Label4)
        Me.gbxSelectionCriteria.Controls.Add(Me.Label3)
        Me.gbxSelectionCriteria.Controls.Add(Me.Label2)
        Me.gbxSelectionCriteria.Controls.Add(Me.Label1)
        Me.gbxSelectionCriteria.Controls.Add(Me.cboSoldStatus)
        Me.gbxSelectionCriteria.Controls.Add(Me.cboYardLocation)
        Me.gbxSelectionCriteria.Controls.Add(Me.cboRollingStockType)
        Me.gbxSelectionCriteria.Controls.Add(Me.cboReportingMark)
        Me.gbxSelectionCriteria.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbxSelectionCriteria.Location = New System.Drawing.Point(12, 7)
        Me.gbxSelectionCriteria.Name = "gbxSelectionCriteria"
        Me.gbxSelectionCriteria.Size = New System.Drawing.Size(521, 76)
        Me.gbxSelectionCriteria.TabIndex = 7
        Me.gbxSelectionCriteria.TabStop = False
        Me.gbxSelectionCriteria.Text = "Selection Criteria:"
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(281, 46)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 20)
        Me.Label4.TabIndex = 204
        Me.Label4.Text = "Sold Status:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(281, 17)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 20)
        Me.Label3.TabIndex = 203
        Me.Label3.Text = "Yard Location:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(8, 45)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.TabIndex = 202
        Me.Label2.Text = "Rolling Stock Type:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(8, 17)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.TabIndex = 201
        Me.Label1.Text = "Reporting Mark:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdResetColumnWidths
        '
        Me.cmdResetColumnWidths.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdResetColumnWidths.ForeColor = System.Drawing.Color.Green
        Me.cmdResetColumnWidths.Location = New System.Drawing.Point(204, 469)
        Me.cmdResetColumnWidths.Name = "cmdResetColumnWidths"
        Me.cmdResetColumnWidths.Size = New System.Drawing.Size(136, 40)
        Me.cmdResetColumnWidths.TabIndex = 6
        Me.cmdResetColumnWidths.Text = "Reset Column Widths"
        Me.cmdResetColumnWidths.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatus.ForeColor = System.Drawing.Color.Green
        Me.lblStatus.Location = New System.Drawing.Point(548, 15)
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(195, 20)
        Me.lblStatus.TabIndex = 10
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdArticlesAndBooks
        '
        Me.cmdArticlesAndBooks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdArticlesAndBooks.Location = New System.Drawing.Point(548, 91)
        Me.cmdArticlesAndBooks.Name = "cmdArticlesAndBooks"
        Me.cmdArticlesAndBooks.Size = New System.Drawing.Size(142, 40)
        Me.cmdArticlesAndBooks.TabIndex = 8
        Me.cmdArticlesAndBooks.Text = "Articles + Books"
        Me.cmdArticlesAndBooks.UseVisualStyleBackColor = True
        '
        'cmdLayouts
        '
        Me.cmdLayouts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLayouts.Location = New System.Drawing.Point(705, 91)
        Me.cmdLayouts.Name = "cmdLayouts"
        Me.cmdLayouts.Size = New System.Drawing.Size(142, 40)
        Me.cmdLayouts.TabIndex = 9
        Me.cmdLayouts.Text = "Layouts"
        Me.cmdLayouts.UseVisualStyleBackColor = True
        '
        'cmdListMaintenance
        '
        Me.cmdListMaintenance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdListMaintenance.Location = New System.Drawing.Point(705, 145)
        Me.cmdListMaintenance.Name = "cmdListMaintenance"
        Me.cmdListMaintenance.Size = New System.Drawing.Size(142, 40)
        Me.cmdListMaintenance.TabIndex = 11
        Me.cmdListMaintenance.Text = "List Maintenance"
        Me.cmdListMaintenance.UseVisualStyleBackColor = True
        '
        'cmdReportsAndDataExports
        '
        Me.cmdReportsAndDataExports.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReportsAndDataExports.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdReportsAndDataExports.Location = New System.Drawing.Point(705, 200)
        Me.cmdReportsAndDataExports.Name = "cmdReportsAndDataExports"
        Me.cmdReportsAndDataExports.Size = New System.Drawing.Size(142, 40)
        Me.cmdReportsAndDataExports.TabIndex = 13
        Me.cmdReportsAndDataExports.Text = "Reports + Data Exports"
        Me.cmdReportsAndDataExports.UseVisualStyleBackColor = True
        '
        'cmdDataImports
        '
        Me.cmdDataImports.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDataImports.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdDataImports.Location = New System.Drawing.Point(548, 200)
        Me.cmdDataImports.Name = "cmdDataImports"
        Me.cmdDataImports.Size = New System.Drawing.Size(142, 40)
        Me.cmdDataImports.TabIndex = 12
        Me.cmdDataImports.Text = "Data Imports"
        Me.cmdDataImports.UseVisualStyleBackColor = True
        '
        'cmdCustomize
        '
        Me.cmdCustomize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCustomize.ForeColor = System.Drawing.Color.Blue
        Me.cmdCustomize.Location = New System.Drawing.Point(548, 309)
        Me.cmdCustomize.Name = "cmdCustomize"
        Me.cmdCustomize.Size = New System.Drawing.Size(142, 40)
        Me.cmdCustomize.TabIndex = 16
        Me.cmdCustomize.Text = "Customize"
        Me.cmdCustomize.UseVisualStyleBackColor = True
        '
        'cmdSystemSettings
        '
        Me.cmdSystemSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSystemSettings.ForeColor = System.Drawing.Color.Blue
        Me.cmdSystemSettings.Location = New System.Drawing.Point(705, 309)
        Me.cmdSystemSettings.Name = "cmdSystemSettings"
        Me.cmdSystemSettings.Size = New System.Drawing.Size(142, 40)
        Me.cmdSystemSettings.TabIndex = 17
        Me.cmdSystemSettings.Text = "System Settings"
        Me.cmdSystemSettings.UseVisualStyleBackColor = True
        '
        'cmdAbout
        '
        Me.cmdAbout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAbout.ForeColor = System.Drawing.Color.Green
        Me.cmdAbout.Location = New System.Drawing.Point(548, 418)
        Me.cmdAbout.Name = "cmdAbout"
        Me.cmdAbout.Size = New System.Drawing.Size(142, 40)
        Me.cmdAbout.TabIndex = 20
        Me.cmdAbout.Text = "About"
        Me.cmdAbout.UseVisualStyleBackColor = True
        '
        'cmdViewManual
        '
        Me.cmdViewManual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdViewManual.ForeColor = System.Drawing.Color.Green
        Me.cmdViewManual.Location = New System.Drawing.Point(705, 418)
        Me.cmdViewManual.Name = "cmdViewManual"
        Me.cmdViewManual.Size = New System.Drawing.Size(142, 40)
        Me.cmdViewManual.TabIndex = 21
        Me.cmdViewManual.Text = "View Manual"
        Me.cmdViewManual.UseVisualStyleBackColor = True
        '
        'cmdSwitchListsAndConsists
        '
        Me.cmdSwitchListsAndConsists.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSwitchListsAndConsists.Location = New System.Drawing.Point(548, 145)
        Me.cmdSwitchListsAndConsists.Name = "cmdSwitchListsAndConsists"
        Me.cmdSwitchListsAndConsists.Size = New System.Drawing.Size(142, 40)
        Me.cmdSwitchListsAndConsists.TabIndex = 10
        Me.cmdSwitchListsAndConsists.Text = "Switch Lists + Consists"
        Me.cmdSwitchListsAndConsists.UseVisualStyleBackColor = True
        '
        'cmdLicense
        '
        Me.cmdLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLicense.ForeColor = System.Drawing.Color.Blue
        Me.cmdLicense.Location = New System.Drawing.Point(548, 363)
        Me.cmdLicense.Name = "cmdLicense"
        Me.cmdLicense.Size = New System.Drawing.Size(142, 40)
        Me.cmdLicense.TabIndex = 18
        Me.cmdLicense.Text = "License"
        Me.cmdLicense.UseVisualStyleBackColor = True
        '
        'lblDivider
        '
        Me.lblDivider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDivider.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDivider.Location = New System.Drawing.Point(548, 301)
        Me.lblDivider.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDivider.Name = "lblDivider"
        Me.lblDivider.Size = New System.Drawing.Size(300, 2)
        Me.lblDivider.TabIndex = 22
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(548, 410)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(300, 2)
        Me.Label5.TabIndex = 23
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(548, 192)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(300, 2)
        Me.Label6.TabIndex = 24
        '
        'cmdRestoreData
        '
        Me.cmdRestoreData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRestoreData.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdRestoreData.Location = New System.Drawing.Point(705, 254)
        Me.cmdRestoreData.Name = "cmdRestoreData"
        Me.cmdRestoreData.Size = New System.Drawing.Size(142, 40)
        Me.cmdRestoreData.TabIndex = 15
        Me.cmdRestoreData.Text = "Restore Data"
        Me.cmdRestoreData.UseVisualStyleBackColor = True
        '
        'cmdBackupData
        '
        Me.cmdBackupData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBackupData.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdBackupData.Location = New System.Drawing.Point(548, 254)
        Me.cmdBackupData.Name = "cmdBackupData"
        Me.cmdBackupData.Size = New System.Drawing.Size(142, 40)
        Me.cmdBackupData.TabIndex = 14
        Me.cmdBackupData.Text = "Backup Data"
        Me.cmdBackupData.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(704, 469)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(142, 40)
        Me.cmdExit.TabIndex = 22
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdInquiries
        '
        Me.cmdInquiries.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInquiries.ForeColor = System.Drawing.Color.Blue
        Me.cmdInquiries.Location = New System.Drawing.Point(705, 363)
        Me.cmdInquiries.Name = "cmdInquiries"
        Me.cmdInquiries.Size = New System.Drawing.Size(142, 40)
        Me.cmdInquiries.TabIndex = 19
        Me.cmdInquiries.Text = "Inquiries"
        Me.cmdInquiries.UseVisualStyleBackColor = True
        '
        'cboSoldStatus
        '
        Me.cboSoldStatus.DefaultValueKey = -1
        Me.cboSoldStatus.DeleteKeyEnabled = True
        Me.cboSoldStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSoldStatus.FormattingEnabled = True
        Me.cboSoldStatus.InsertKeyEnabled = True
        Me.cboSoldStatus.Location = New System.Drawing.Point(358, 46)
        Me.cboSoldStatus.Name = "cboSoldStatus"
        Me.cboSoldStatus.NameField = Nothing
        Me.cboSoldStatus.Size = New System.Drawing.Size(150, 21)
        Me.cboSoldStatus.SortByName = False
        Me.cboSoldStatus.TabIndex = 104
        Me.cboSoldStatus.TableName = Nothing
        Me.cboSoldStatus.TabStop = False
        Me.cboSoldStatus.ValueField = Nothing
        Me.cboSoldStatus.WhereClause = Nothing
        '
        'cboYardLocation
        '
        Me.cboYardLocation.DefaultValueKey = -1
        Me.cboYardLocation.DeleteKeyEnabled = True
        Me.cboYardLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYardLocation.FormattingEnabled = True
        Me.cboYardLocation.InsertKeyEnabled = True
        Me.cboYardLocation.Location = New System.Drawing.Point(358, 17)
        Me.cboYardLocation.Name = "cboYardLocation"
        Me.cboYardLocation.NameField = Nothing
        Me.cboYardLocation.Size = New System.Drawing.Size(150, 21)
        Me.cboYardLocation.SortByName = False
        Me.cboYardLocation.TabIndex = 103
        Me.cboYardLocation.TableName = Nothing
        Me.cboYardLocation.TabStop = False
        Me.cboYardLocation.ValueField = Nothing
        Me.cboYardLocation.WhereClause = Nothing
        '
        'cboRollingStockType
        '
        Me.cboRollingStockType.DefaultValueKey = -1
        Me.cboRollingStockType.DeleteKeyEnabled = True
        Me.cboRollingStockType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRollingStockType.FormattingEnabled = True
        Me.cboRollingStockType.InsertKeyEnabled = True
        Me.cboRollingStockType.Location = New System.Drawing.Point(107, 46)
        Me.cboRollingStockType.Name = "cboRollingStockType"
        Me.cboRollingStockType.NameField = Nothing
        Me.cboRollingStockType.Size = New System.Drawing.Size(150, 21)
        Me.cboRollingStockType.SortByName = False
        Me.cboRollingStockType.TabIndex = 102
        Me.cboRollingStockType.TableName = Nothing
        Me.cboRollingStockType.TabStop = False
        Me.cboRollingStockType.ValueField = Nothing
        Me.cboRollingStockType.WhereClause = Nothing
        '
        'cboReportingMark
        '
        Me.cboReportingMark.DefaultValueKey = -1
        Me.cboReportingMark.DeleteKeyEnabled = True
        Me.cboReportingMark.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportingMark.FormattingEnabled = True
        Me.cboReportingMark.InsertKeyEnabled = True
        Me.cboReportingMark.Location = New System.Drawing.Point(107, 17)
        Me.cboReportingMark.Name = "cboReportingMark"
        Me.cboReportingMark.NameField = Nothing
        Me.cboReportingMark.Size = New System.Drawing.Size(150, 21)
        Me.cboReportingMark.SortByName = False
        Me.cboReportingMark.TabIndex = 101
        Me.cboReportingMark.TableName = Nothing
        Me.cboReportingMark.TabStop = False
        Me.cboReportingMark.ValueField = Nothing
        Me.cboReportingMark.WhereClause = Nothing
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(862, 521)
        Me.Controls.Add(Me.cmdInquiries)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdRestoreData)
        Me.Controls.Add(Me.cmdBackupData)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblDivider)
        Me.Controls.Add(Me.cmdLicense)
        Me.Controls.Add(Me.cmdSwitchListsAndConsists)
        Me.Controls.Add(Me.cmdViewManual)
        Me.Controls.Add(Me.cmdAbout)
        Me.Controls.Add(Me.cmdSystemSettings)
        Me.Controls.Add(Me.cmdCustomize)
        Me.Controls.Add(Me.cmdDataImports)
        Me.Controls.Add(Me.cmdReportsAndDataExports)
        Me.Controls.Add(Me.cmdListMaintenance)
        Me.Controls.Add(Me.cmdLayouts)
        Me.Controls.Add(Me.cmdArticlesAndBooks)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cmdResetColumnWidths)
        Me.Controls.Add(Me.gbxSelectionCriteria)
        Me.Controls.Add(Me.cmdAddNewRollingStock)
        Me.Controls.Add(Me.cmdEditSelectedRollingStock)
        Me.Controls.Add(Me.lvwMain)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Train DB Plus - version "
        Me.gbxSelectionCriteria.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvwMain As ListView
    Friend WithEvents cmdEditSelectedRollingStock As Button
    Friend WithEvents cmdAddNewRollingStock As Button
    Friend WithEvents gbxSelectionCriteria As GroupBox
    Friend WithEvents cboSoldStatus As cboEx
    Friend WithEvents cboYardLocation As cboEx
    Friend WithEvents cboRollingStockType As cboEx
    Friend WithEvents cboReportingMark As cboEx
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cmdResetColumnWidths As Button
    Friend WithEvents lblStatus As Label
    Friend WithEvents cmdArticlesAndBooks As Button
    Friend WithEvents cmdLayouts As Button
    Friend WithEvents cmdListMaintenance As Button
    Friend WithEvents cmdReportsAndDataExports As Button
    Friend WithEvents cmdDataImports As Button
    Friend WithEvents cmdCustomize As Button
    Friend WithEvents cmdSystemSettings As Button
    Friend WithEvents cmdAbout As Button
    Friend WithEvents cmdViewManual As Button
    Friend WithEvents cmdSwitchListsAndConsists As Button
    Friend WithEvents cmdLicense As Button
    Friend WithEvents lblDivider As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents cmdRestoreData As Button
    Friend WithEvents cmdBackupData As Button
    Friend WithEvents cmdExit As Button
    Friend WithEvents cmdInquiries As Button
End Class
