Imports System.Data.OleDb

''' <summary>
''' A single export screen: Load sets InfoMsg and shows it once, Help shows it again, and the export
''' button asks for a file name, then hands it to ExportRollingStock, which fills it and returns the
''' count shown to the user.
''' </summary>
Public Class frmReportsAndDataExports

#Region " Class-level declarations "

	''' <summary>
	''' Set only in Load, so Help shows the same text the user saw on opening.
	''' </summary>
	Private InfoMsg As String

#End Region

#Region " Form-level Event Handlers "

	Private Sub frmReportsAndDataExports_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		InfoMsg = "This screen allows you to export your Rolling Stock records to a .csv (comma-separated) or .psv (pipe-separated) file.  Click the Export Rolling Stock button, then choose the file name and, at the lower right of the Save dialog box, the format." & _
			vbCrLf & vbCrLf & "The first row of the file holds the field names, followed by one row for each record, with the names of its Manufacturer, Reporting Mark, Rolling Stock Type and Scale.  The file can be read by Microsoft Excel, and can be imported again through the Data Imports screen, with 1 header row."

		MsgBox(InfoMsg)

	End Sub

	Private Sub cmdExportRollingStock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportRollingStock.Click

		Dim SFD As New SaveFileDialog

		Try
			With SFD
				.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
				.Filter = "CSV files (*.csv)|*.csv|PSV files (*.psv)|*.psv"
				.FilterIndex = 1
				.RestoreDirectory = True
				' The dialog adds .csv or .psv from the chosen filter, and ExportRollingStock
				' picks its delimiter from that extension.
				.FileName = "RollingStock_" & GetNumericDateString(Now)

				Select Case .ShowDialog
					Case DialogResult.OK
						Dim ExportCount As Integer = ExportRollingStock(.FileName)
						' One record gives "1 record successfully exported."; zero or two give
						' "records".
						MsgBox(ExportCount.ToString & " record" & If(ExportCount = 1, "", "s") & " successfully exported.")
					Case Else
						MsgBox("Export cancelled.")
				End Select
			End With

		Catch ex As Exception
			' The file is written only after every row is built, so a failing query leaves no file
			' behind.
			Call DisplayException(ex)
			MsgBox("Export failed due to run-time error.")
		End Try

		' Placed after the Try so the dialog is released whether the export succeeded, failed or
		' was cancelled.
		SFD.Dispose()
		SFD = Nothing

	End Sub

	Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click

		MsgBox(InfoMsg)

	End Sub

	Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

		Me.Close()

	End Sub

#End Region

#Region " Class-level Methods "

	''' <summary>
	''' Writes a header row of the ImportStructure field names, then one row a record, in the layout
	''' that Data Imports reads: every value in quotes, split by "," for .csv and by "|" otherwise.
	''' Returns the number of records written.
	''' </summary>
	Private Function ExportRollingStock(ByVal FileName As String) As Integer

		' The extension is lower-cased first, so "Stock.CSV" gives commas; any other extension,
		' .psv included, gives pipes.
		Dim Delimiter As String = If(Miscellaneous.GetFileNameExtension(FileName).ToLower = "csv", Comma, Pipe)
		' Each field name is also a column of the query below; a field with no matching column
		' would throw when its row is read.
		Dim Fields() As Reflection.FieldInfo = GetType(ImportStructure).GetFields()
		Dim FileText As New Text.StringBuilder
		Dim dt As New DataTable
		' Each column is named after its ImportStructure field.
		Dim sql As String = "SELECT M.ManufacturerName AS Manufacturer, RS.ManufacturerStockNumber, RM.ReportingMarkName AS ReportingMark, RS.RoadNumber, " &
			"RST.RollingStockTypeName AS RollingStockType, S.ScaleName AS Scale, RS.Notes FROM (((RollingStock AS RS " &
			"LEFT OUTER JOIN Manufacturer AS M ON RS.ManufacturerID = M.ManufacturerID) LEFT OUTER JOIN ReportingMark AS RM ON RS.ReportingMarkID = RM.ReportingMarkID) " &
			"LEFT OUTER JOIN RollingStockType AS RST ON RS.RollingStockTypeID = RST.RollingStockTypeID) LEFT OUTER JOIN Scale AS S ON RS.ScaleID = S.ScaleID " &
			"ORDER BY RS.RollingStockID"

		Using da As New OleDbDataAdapter(sql, cn)
			da.Fill(dt)
		End Using

		' The header names are left unquoted; only data values get quotes.
		FileText.AppendLine(String.Join(Delimiter, Array.ConvertAll(Fields, Function(Field) Field.Name)))
		For Each dr As DataRow In dt.Rows
			' A null gives an empty string, and inner quotes are doubled, so Say "hi" is written
			' as "Say ""hi""".
			FileText.AppendLine(String.Join(Delimiter, Array.ConvertAll(Fields, Function(Field) """" & EmptyStringIfNull(dr(Field.Name)).Replace("""", """""") & """")))
		Next
		IO.File.WriteAllText(FileName, FileText.ToString)

		' The data rows written, not counting the header.
		Return dt.Rows.Count

	End Function

#End Region

End Class
