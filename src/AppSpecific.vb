''' <summary>
''' Provides the program's shared enumerations, constants, file locations and database helpers for a
''' Jet (.mdb) database. SetUpEnvironment fills the private path and connection-string fields that
''' the Get...FileSpec and Get...Path functions return, so it must run first. OpenConnection then
''' creates the shared connection cn, which most query helpers use, optionally inside a caller's
''' transaction. Lookup helpers assume that a table X has a key column XID and a name column XName.
''' Many helpers catch their own errors, report them through DisplayException and return a default
''' value instead of throwing.
''' </summary>
Module AppSpecific

#Region "Enumerations"

    ''' <summary>
    ''' Kinds of input control; the values start at 1, so 0 is never a member.
    ''' </summary>
    Public Enum ControlTypeEnum
        TextBox = 1
        TextBoxMultiLine = 2
        DateTimePicker = 3
        ComboBox = 4
        ListBox = 5
        CheckBox = 6
    End Enum

    ''' <summary>
    ''' GetFieldTypeID matches each member's name as text against FieldType.FieldTypeName, so
    ''' renaming a member changes which row it finds.
    ''' </summary>
    Public Enum FieldTypeEnum
        SysID = 1
        SysText = 2
        SysDate = 3
        TextSingleLine = 4
        TextMultiLine = 5
        TextInt = 6   ' This and the following fields are variations on number.
        TextSingle = 7
        TextDouble = 8
        TextCurrency = 9
        TextDate = 10
        DatePicker = 11
        ComboBox = 12
        ListBox = 13
        CheckBox = 14
    End Enum

    Public Enum Jet4DataTypeEnum
        Bit = 1 ' CheckBox
        BigBinary = 2 ' unused
        ByteJet = 3 ' unused
        Currency = 4
        DateTime = 5
        DecimalJet = 6 ' unused
        DoubleJet = 7 ' Numeric
        GUID = 8 ' unused
        LongJet = 9 ' Numeric
        LongBinary = 10 ' unused
        LongText = 11 ' Text
        ShortJet = 12 ' unused
        SingleJet = 13 ' Numeric
        VarBinary = 14 ' unused
        VarChar = 15 ' Text or ComboBox
    End Enum

    Public Enum DataTypeEnum
        SysInt = 1
        SysString = 2
        SysDate = 3
        SysSingle = 4
        SysDouble = 5
        SysCurrency = 6
        SysBoolean = 7
    End Enum

    Public Enum TableTypeEnum
        Primary = 1
        Lookup = 2
        LookupSpecial = 3
        System = 4
    End Enum

#End Region

#Region "Constants"

    Public Const BookOrOtherOneTimePublicationText As String = "~ Book or other one-time publication"
    Public Const UndecoratedText As String = "~ Undecorated"

    ''' <summary>
    ''' Fixed upper limits used by other parts of the program; the values are counts and lengths,
    ''' not settings read from the database.
    ''' </summary>
    Public Const MaximumCarsPerTrain As Integer = 500
    Public Const MaximumTextLength As Integer = 255
    Public Const TrueText As String = "True"
    Public Const FalseText As String = "False"
    Public Const MaximumLookupNameLength As Integer = 50
    Public Const MaximumDefaultValueLength As Integer = 20
    Public Const MaximumRecordsDuringEvaluation As Integer = 50
    Public Const PayPalEmail As String = "payments@shop.example"
    Public Const SupportEmail As String = "support@mail.example"

    Public Const UpgradePriceDate As String = "4/15/2023"
    Public ReadOnly CurrencySymbol As String = Globalization.NumberFormatInfo.CurrentInfo.CurrencySymbol
    ''' <summary>
    ''' Built once, when the module is first used, from the current culture's currency symbol; a
    ''' symbol of "€" gives "€39.00".
    ''' </summary>
    Public ReadOnly UpgradePrice As String = CurrencySymbol & "39.00"

    Public Const DailyBackupPrefix As String = "AutoBackupDaily_"
    Public Const MonthlyBackupPrefix As String = "AutoBackupMonthly_"
    Public Const ManualBackupPrefix As String = "ManualBackup_"

    Public ReadOnly SysControlColor As System.Drawing.Color = Color.LightBlue
    Public ReadOnly ListViewBackColor As System.Drawing.Color = Color.FromArgb(255, 255, 195)

    ''' <summary>
    ''' Column definition for the ID key, ending in a comma and a space so that further column
    ''' definitions can be appended directly.
    ''' </summary>
    Public Const StandardKeyStub As String = "ID AutoIncrement PRIMARY KEY NOT NULL, "

    Public Const NewDBVersion As Integer = 3

#End Region

#Region "File Structures"

    ''' <summary>
    ''' Holds one row of the FieldList table; MinimumValue and MaximumValue are kept as text,
    ''' whatever the field's type.
    ''' </summary>
    Public Structure FieldListStructure

        ' Storage for fieldlist table fields.
        Public FieldListID As Integer
        Public TableListID As Integer
        Public FieldName As String
        Public DisplayName As String
        Public FieldTypeID As FieldTypeEnum
        Public FieldPosition As Integer
        Public IsVisible As Boolean
        Public IsRequired As Boolean
        Public MaximumTextLength As Integer
        Public DefaultValue As String
        Public MinimumValue, MaximumValue As String

    End Structure

    Public Structure ImportStructure

        Public Manufacturer As String
        Public ManufacturerStockNumber As String
        Public ReportingMark As String
        Public RoadNumber As String
        Public RollingStockType As String
        Public Scale As String
        Public Notes As String

    End Structure

#End Region

#Region "File List"

#Region "Variables"

    Private Const ApplicationName As String = "TrainDBPlus"
    Private Const DBFileName As String = "TrainDBPlus.mdb"
    Private Const InstallationFileName As String = "Installation.dat"
    Private Const LicenseFileName As String = "License.dat"
    Public Const LicenseTextFileName As String = "License Agreement.txt"
    Public Const ManualFileName As String = "TrainDBPlus.docx"
    ''' <summary>
    ''' SetUpEnvironment appends the database file spec to this to form the connection string.
    ''' </summary>
    Public Const ConnectionStringStub As String = "Provider=Microsoft.Jet.OleDb.4.0;Data Source="

    ''' <summary>
    ''' These stay empty until SetUpEnvironment runs, so every getter below returns "" if it is
    ''' called earlier.
    ''' </summary>
    Private _AppDataPath As String = ""
    Private _DbFileSpec As String = ""
    Private _InstallationFileSpec As String = ""
    Private _LicenseFileSpec As String = ""
    Private _LicenseTextFileSpec As String = ""
    Private _ManualFileSpec As String = ""
    Private _BackupPath As String = ""
    Private _LogFilePath As String = ""
    Private _ConnectionString As String = ""

#End Region

    ''' <summary>
    ''' The shared connection that the query helpers use. It is Nothing until OpenConnection
    ''' succeeds and again after CloseConnection, and it must be open before any helper that uses it
    ''' is called.
    ''' </summary>
    Public cn As OleDb.OleDbConnection = Nothing

    ''' <summary>
    ''' Fills every path field from the shared application-data folder for all users; the order
    ''' matters because the later specs read GetAppDataPath and the connection string reads
    ''' GetDBFileSpec.
    ''' </summary>
    Public Sub SetUpEnvironment()

        _AppDataPath = MakeFileSpec(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), ApplicationName)
        _DbFileSpec = MakeFileSpec(GetAppDataPath(), DBFileName)
        _InstallationFileSpec = MakeFileSpec(GetAppDataPath(), InstallationFileName)
        _LicenseFileSpec = MakeFileSpec(GetAppDataPath(), LicenseFileName)
        _LicenseTextFileSpec = MakeFileSpec(GetAppDataPath(), LicenseTextFileName)
        _ManualFileSpec = MakeFileSpec(GetAppDataPath(), ManualFileName)
        _BackupPath = MakeFileSpec(GetAppDataPath(), "Backups")
        _LogFilePath = MakeFileSpec(GetAppDataPath(), "LogFiles")
        _ConnectionString = ConnectionStringStub & GetDBFileSpec()

    End Sub

    Public Function GetAppDataPath() As String
        Return _AppDataPath
    End Function

    Public Function GetDBFileSpec() As String
        Return _DbFileSpec
    End Function

    Public Function GetInstallationFileSpec() As String
        Return _InstallationFileSpec
    End Function

    Public Function GetLicenseFileSpec() As String
        Return _LicenseFileSpec
    End Function

    Public Function GetLicenseTextFileSpec() As String
        Return _LicenseTextFileSpec
    End Function

    Public Function GetManualFileSpec() As String
        Return _ManualFileSpec
    End Function

    Public Function GetBackupPath() As String
        Return _BackupPath
    End Function

    Public Function GetLogFilePath() As String
        Return _LogFilePath
    End Function

    Public Function GetConnectionString() As String
        Return _ConnectionString
    End Function

#End Region

#Region "DB Specific"

    ''' <summary>
    ''' Looks up the TableList key for a table name and returns -1 if there is no match.
    ''' </summary>
    Public Function GetTableListID(TableName As String, Optional trn As OleDb.OleDbTransaction = Nothing) As Integer
        Return GetIDValue("TableList", "TableName", TableName, trn)
    End Function

    ''' <summary>
    ''' Passes the member name as the lookup text, so FieldTypeEnum.TextInt searches for "TextInt".
    ''' </summary>
    Public Function GetFieldTypeID(FieldType As FieldTypeEnum, Optional trn As OleDb.OleDbTransaction = Nothing) As Integer
        Return GetIDValue("FieldType", "FieldTypeName", FieldType.ToString, trn)
    End Function

    ''' <summary>
    ''' Relies on the naming convention: for table "Color" it searches ColorName and returns
    ''' ColorID.
    ''' </summary>
    Public Function GetLookupTableID(TableName As String, NameFieldValue As String, Optional trn As OleDb.OleDbTransaction = Nothing) As Integer
        Return GetIDValue(TableName, TableName & "Name", NameFieldValue, trn)
    End Function

    ''' <summary>
    ''' Builds the key column from the table name: ("TableList", "TableName", "Car") queries
    ''' TableListID WHERE TableName = 'Car'. Only the first matching row is read, and -1 comes back
    ''' both when nothing matches and when the query fails. Any transaction passed in must belong to
    ''' cn.
    ''' </summary>
    Public Function GetIDValue(TableName As String, TextFieldName As String, TextFieldValue As String, Optional trn As OleDb.OleDbTransaction = Nothing) As Integer
        Const RtnIfRecNotFnd As Integer = -1
        Dim SqlCmd As String = "SELECT " & TableName & "ID FROM " & TableName & " WHERE " & TextFieldName & " = '" & FixApos(TextFieldValue) & "'"
        Dim scm As OleDb.OleDbCommand
        Dim rdr As OleDb.OleDbDataReader
        Dim IDValue As Integer = RtnIfRecNotFnd

        Try
            scm = New OleDb.OleDbCommand(SqlCmd, cn)
            scm.Transaction = trn
            rdr = scm.ExecuteReader
            If rdr.Read Then
                IDValue = rdr.GetInt32(0)
            End If
            rdr.Close()
            rdr = Nothing
            scm.Dispose()
            scm = Nothing
        Catch ex As Exception
            DisplayException(ex)
        End Try

        Return IDValue

    End Function

    ''' <summary>
    ''' Reports only whether some row has exactly this name. An error also yields False after it is
    ''' displayed.
    ''' </summary>
    Public Function LookupTableRecordExists(TableName As String, NameFieldValue As String, Optional trn As OleDb.OleDbTransaction = Nothing) As Boolean

        Dim RecordFound As Boolean = False
        Dim SqlCmd As String
        Dim TextFieldName As String = TableName & "Name"

        Try
            ' A fresh connection is opened on every call, even when the command ends up running on
            ' cn because a transaction was supplied.
            Using scnLkup As New OleDb.OleDbConnection(AppSpecific.GetConnectionString)
                scnLkup.Open()
                SqlCmd = "SELECT " & TextFieldName & " FROM " & TableName & " WHERE " & TextFieldName & " = '" & FixApos(NameFieldValue) & "'"
                ' A transaction belongs to the shared connection, so its command runs there.
                Using scmLkup As OleDb.OleDbCommand = New OleDb.OleDbCommand(SqlCmd, If(trn Is Nothing, scnLkup, cn))
                    scmLkup.Transaction = trn
                    Using rdr As OleDb.OleDbDataReader = scmLkup.ExecuteReader
                        If rdr.Read Then
                            RecordFound = True
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Exception
            DisplayException(ex)
        End Try

        Return RecordFound
    End Function

    ''' <summary>
    ''' IDValue is placed in the SQL unquoted, so it must be numeric text. A missing row returns "",
    ''' and so does a NULL field, which raises an error from GetString that is displayed.
    ''' </summary>
    Public Function GetTextValue(TableName As String, TextFieldName As String, IDValue As String, Optional trn As OleDb.OleDbTransaction = Nothing) As String
        Dim SqlCmd As String = "SELECT " & TextFieldName & " FROM " & TableName & " WHERE " & TableName & "ID = " & IDValue.ToString
        Dim scm As OleDb.OleDbCommand
        Dim rdr As OleDb.OleDbDataReader
        Dim TextValue As String = ""

        Try
            scm = New OleDb.OleDbCommand(SqlCmd, cn)
            scm.Transaction = trn
            rdr = scm.ExecuteReader
            If rdr.Read Then
                TextValue = rdr.GetString(0)
            End If
            rdr.Close()
            rdr = Nothing
            scm.Dispose()
            scm = Nothing
        Catch ex As Exception
            DisplayException(ex)
        End Try

        Return TextValue

    End Function

    ''' <summary>
    ''' Reverse of GetTableListID; returns "" when the key is not in TableList or the query fails.
    ''' </summary>
    Public Function GetTableName(TableListID As Integer, Optional trn As OleDb.OleDbTransaction = Nothing) As String

        Dim SqlCmd As String = "SELECT TableName FROM TableList WHERE TableListID = " & TableListID
        Dim scm As OleDb.OleDbCommand
        Dim rdr As OleDb.OleDbDataReader
        Dim TableName As String = ""

        Try
            scm = New OleDb.OleDbCommand(SqlCmd, cn)
            scm.Transaction = trn
            rdr = scm.ExecuteReader
            If rdr.Read Then
                TableName = rdr.GetString(0)
            End If
            rdr.Close()
            rdr = Nothing
            scm.Dispose()
            scm = Nothing
        Catch ex As Exception
            DisplayException(ex)
        End Try

        Return TableName

    End Function

    ''' <summary>
    ''' OleDb parameters are matched by position to the ? marks, so the parameter's name is only a
    ''' label. A Nothing table name is sent as "" and simply finds no row.
    ''' </summary>
    Public Function GetFieldSpecs(TableName As String, Optional trn As OleDb.OleDbTransaction = Nothing) As String
        Dim SqlCmd As String = "SELECT FieldSpecs FROM TableList WHERE TableName = ?"
        Dim scm As OleDb.OleDbCommand
        Dim rdr As OleDb.OleDbDataReader
        Dim FieldSpecs As String = ""

        Try
            scm = New OleDb.OleDbCommand(SqlCmd, cn)
            scm.Parameters.AddWithValue("@TableName", If(TableName, ""))
            scm.Transaction = trn
            rdr = scm.ExecuteReader
            If rdr.Read Then
                FieldSpecs = rdr.GetString(0)
            End If
            rdr.Close()
            rdr = Nothing
            scm.Dispose()
            scm = Nothing
        Catch ex As Exception
            DisplayException(ex)
        End Try

        Return FieldSpecs

    End Function

    ''' <summary>
    ''' Keeps the first word of each comma-separated column definition: "Name VARCHAR(50), Notes
    ''' LONGTEXT" first yields "Name, " with " Notes LONGTEXT" left over, then "Name, Notes". Each
    ''' piece must contain a space after its name, because Left is given the index of the first
    ''' space.
    ''' </summary>
    Public Function GetFieldList(FieldSpec As String) As String

        Dim LeftOvers As String = FieldSpec.Trim()
        Dim NextComma As Integer
        Dim TextToProcess As String
        Dim FieldList As String = ""

        While LeftOvers.Length > 0

            ' find next comma
            NextComma = LeftOvers.IndexOf(",")
            If NextComma = NotFound Then

                ' If no comma, process entire text
                TextToProcess = LeftOvers.Trim
                LeftOvers = ""
                ' Last piece: no separator follows it.
                FieldList &= Left(TextToProcess, TextToProcess.IndexOf(" "))
            Else

                ' process text up to next comma
                TextToProcess = Left(LeftOvers, NextComma).Trim
                LeftOvers = Right(LeftOvers, LeftOvers.Length - (NextComma + 1))
                ' The separator is added only when text remains after the comma.
                FieldList &= Left(TextToProcess, TextToProcess.IndexOf(" ")) &
                    If(LeftOvers.Length > 0, ", ", "")

            End If

        End While

        GetFieldList = FieldList

    End Function

    ''' <summary>
    ''' Inserts a space wherever a digit follows a character that is neither a digit nor a space:
    ''' "Car10" becomes "Car 10", while "10Car" and "Route 66" are unchanged. Empty text returns "".
    ''' </summary>
    Public Function AddNumberSpaces(Text As String) As String

        ' The first character is copied as it is because nothing precedes it; the loop then starts
        ' at index 1.
        Dim NewText As String = Left(Text, 1)
        Dim PreviousChr As String = NewText
        Dim CurrentChr As String
        Dim Counter As Integer

        For Counter = 1 To Text.Length - 1
            CurrentChr = Text.Substring(Counter, 1)

            ' If a digit is following a non-digit other than a space, add a space between them.
            If (IsDigit(CurrentChr)) And (Not IsDigit(PreviousChr)) And (PreviousChr <> " ") Then
                NewText &= " "
            End If

            NewText &= CurrentChr
            PreviousChr = CurrentChr
        Next

        Return NewText

    End Function

    ''' <summary>
    ''' Applies AddTitleSpaces first, then number spacing, then one fixed replacement, which matches
    ''' only if "DCCStatus" is still intact after the first two steps.
    ''' </summary>
    Public Function AddDisplaySpaces(Text As String) As String

        AddDisplaySpaces = AddNumberSpaces(AddTitleSpaces(Text)).Replace("DCCStatus", "DCC Status")

    End Function

    ''' <summary>
    ''' Writes a text value into a DataRow column, trimming it by default. TextValue must not be
    ''' Nothing, because IIf evaluates TextValue.Trim() even when trimming is off.
    ''' </summary>
    Public Sub SaveTextValue(TextValue As String, DRow As DataRow, FieldName As String, Optional SaveEmptyStringAsNull As Boolean = False, Optional TrimLeadingTrailingSpaces As Boolean = True)

        Dim UseThisValue As String = CStr(IIf(TrimLeadingTrailingSpaces, TextValue.Trim(), TextValue))

        ' If nothing is left and the caller asked for it, save null rather than an empty string.
        If UseThisValue.Length = 0 Then
            DRow(FieldName) = IIf(SaveEmptyStringAsNull, DBNull.Value, UseThisValue)
        Else
            DRow(FieldName) = UseThisValue
        End If

    End Sub

    ''' <summary>
    ''' Selects only the first item whose Tag converts to TagValue and leaves other selections
    ''' alone. An item with no Tag converts to 0, so a TagValue of 0 can match it.
    ''' </summary>
    Public Sub SelectListViewItemByTagValue(lvw As ListView, TagValue As Integer)
        Dim Counter As Integer

        For Counter = 0 To lvw.Items.Count - 1
            If (Convert.ToInt32(lvw.Items(Counter).Tag) = TagValue) Then
                lvw.Items(Counter).Selected = True
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the highest key in the table, or -1 when the query fails.
    ''' </summary>
    Public Function GetGreatestIDValue(TableName As String) As Integer
        Const ReturnOnFailure As Integer = -1
        Dim sqlText As String = "SELECT MAX(" & TableName & "ID) FROM " & TableName
        Dim scm As OleDb.OleDbCommand
        Dim rdr As OleDb.OleDbDataReader
        Dim ID As Integer = ReturnOnFailure

        Try
            scm = New OleDb.OleDbCommand(sqlText, cn)
            rdr = scm.ExecuteReader
            If rdr.Read Then
                ' MAX over an empty table returns one row holding NULL, so the -1 default is kept
                ' in that case.
                If Not IsDBNull(rdr.Item(0)) Then ID = rdr.GetInt32(0)
            End If
            rdr.Close()
            rdr = Nothing
            scm.Dispose()
            scm = Nothing
        Catch ex As Exception
            DisplayException(ex)
        End Try

        Return ID

    End Function

    ''' <summary>
    ''' Rnd is in [0, 1), so for Lower 1 and Upper 6, (6 × Rnd) floors to 0 through 5, and adding
    ''' Lower gives 1 through 6 inclusive, returned as text.
    ''' </summary>
    Public Function GetRandom(Lower As Integer, Upper As Integer) As String

        GetRandom = (CInt(Math.Floor((Upper - Lower + 1) * Rnd())) + Lower).ToString

    End Function

    Public Function GetVersionInfo() As String

        GetVersionInfo = "Version " & BuildInfo.FileVersion & vbCrLf &
            "Copyright © 2023, 2024 by Pat Morgan" & vbCrLf &
            "All Rights Reserved"

    End Function

    ''' <summary>
    ''' Returns "" both for an unknown setting name and on a query failure.
    ''' </summary>
    Public Function GetSettingValue(SettingName As String) As String
        Dim SqlText As String = "SELECT SettingValue FROM Setting WHERE SettingName = ?"
        Dim scm As OleDb.OleDbCommand
        Dim rdr As OleDb.OleDbDataReader
        Dim SettingValue As String = ""

        Try
            scm = New OleDb.OleDbCommand(SqlText, cn)
            scm.Parameters.AddWithValue("@SettingName", If(SettingName, ""))
            rdr = scm.ExecuteReader
            If rdr.Read Then
                SettingValue = rdr.GetString(0)
            End If
            rdr.Close()
            rdr = Nothing
            scm.Dispose()
            scm = Nothing
        Catch ex As Exception
            DisplayException(ex)
        End Try

        Return SettingValue

    End Function

    ''' <summary>
    ''' Only updates an existing Setting row; if no row has this name, nothing is written and no
    ''' error is raised.
    ''' </summary>
    Public Sub SetSettingValue(SettingName As String, SettingValue As String)

        Dim UpdateCmd As String = "UPDATE Setting SET SettingValue = ? WHERE SettingName = ?"
        Dim ucm As OleDb.OleDbCommand

        Try
            ucm = New OleDb.OleDbCommand(UpdateCmd, cn)
            ' The value parameter is added first because it matches the first ? in the statement.
            ucm.Parameters.AddWithValue("@SettingValue", If(SettingValue, ""))
            ucm.Parameters.AddWithValue("@SettingName", If(SettingName, ""))
            ucm.ExecuteNonQuery()
            ucm.Dispose()
            ucm = Nothing
        Catch ex As Exception
            DisplayException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reads only the first line of the installation file; if the file is missing or empty, a
    ''' placeholder text is returned, and it is not numeric.
    ''' </summary>
    Public Function GetInstallationNumber() As String
        Dim InstallationNumber As String = "[installation # not found]"
        Dim sr As IO.StreamReader

        If IO.File.Exists(GetInstallationFileSpec) Then
            sr = My.Computer.FileSystem.OpenTextFileReader(GetInstallationFileSpec)
            If Not sr.EndOfStream Then
                InstallationNumber = sr.ReadLine
            End If
            sr.Dispose()
            sr = Nothing
        End If

        Return InstallationNumber

    End Function

    ''' <summary>
    ''' An empty result means there is no license file or it is empty, which GetLicenseType treats
    ''' as an evaluation copy.
    ''' </summary>
    Public Function GetLicenseNumber() As String
        Dim LicenseNumber As String = ""
        Dim sr As IO.StreamReader

        If IO.File.Exists(GetLicenseFileSpec) Then
            sr = My.Computer.FileSystem.OpenTextFileReader(GetLicenseFileSpec)
            If Not sr.EndOfStream Then
                LicenseNumber = sr.ReadLine
            End If
            sr.Dispose()
            sr = Nothing
        End If

        Return LicenseNumber

    End Function

    ''' <summary>
    ''' Classifies the license from the license file's first line: empty means Evaluation, a line
    ''' equal to the hash of the installation number means Standard, and anything else means
    ''' Invalid.
    ''' </summary>
    Public Function GetLicenseType() As String
        Dim Rtn As String
        Dim LicenseNumber As String = GetLicenseNumber()

        If LicenseNumber = "" Then
            Rtn = "Evaluation"
        ElseIf IsStandardLicense() Then
            Rtn = "Standard"
        Else
            Rtn = "Invalid"
        End If

        Return Rtn

    End Function

    ''' <summary>
    ''' Text that parses as a Long goes through five rounds of multiply, shift right by 5 and Mod
    ''' 1000000000, which leaves at most nine digits for a non-negative start. Text that does not
    ''' parse, such as the placeholder from GetInstallationNumber, returns a fixed failure marker.
    ''' </summary>
    Public Function GetHash(Inputt As String) As String
        Dim Nbr As Long
        Dim Counter As Integer

        If Long.TryParse(Inputt, Nbr) Then

            For Counter = 1 To 5
                Nbr = ((Nbr * 2654435761) >> 5) Mod 1000000000
            Next

            ' Pads on the left to nine characters: a result of 1234 becomes "000001234".
            GetHash = Right(StrDup(8, "0") & Nbr.ToString, 9)
        Else
            GetHash = "[hash failure]"
        End If

    End Function

    ''' <summary>
    ''' True only when the license file's first line equals the hash of the installation file's
    ''' first line.
    ''' </summary>
    Public Function IsStandardLicense() As Boolean

        Return GetHash(GetInstallationNumber()) = GetLicenseNumber()

    End Function

    ''' <summary>
    ''' Reads the whole agreement as ASCII text; a failure is displayed and "" is returned.
    ''' </summary>
    Public Function GetLicenseText() As String
        GetLicenseText = ""

        Try
            GetLicenseText = My.Computer.FileSystem.ReadAllText(GetLicenseTextFileSpec, System.Text.Encoding.ASCII)
        Catch ex As Exception
            DisplayException(ex)
        End Try

    End Function

    ''' <summary>
    ''' COUNT on the ID column counts the rows that have a key; 0 is returned on failure.
    ''' </summary>
    Public Function GetRecordCount(TableName As String) As Integer
        Dim sqlText As String = "SELECT COUNT(" & TableName & "ID) FROM " & TableName
        Dim scm As OleDb.OleDbCommand
        Dim rdr As OleDb.OleDbDataReader
        Dim ID As Integer = 0

        Try
            scm = New OleDb.OleDbCommand(sqlText, cn)
            rdr = scm.ExecuteReader
            If rdr.Read Then
                ID = rdr.GetInt32(0)
            End If
            rdr.Close()
            rdr = Nothing
            scm.Dispose()
            scm = Nothing
        Catch ex As Exception
            DisplayException(ex)
        End Try

        Return ID

    End Function

    ''' <summary>
    ''' Turns a control name into a lookup table name: "cboColorBodyID" loses "cbo", then "ID",
    ''' giving "ColorBody", and the Like test then maps it to "Color".
    ''' </summary>
    Public Function GetLookupTableName(ControlName As String) As String
        GetLookupTableName = ControlName.Trim

        ' Get rid of prefix, if needed.
        Dim Pref As String
        ' Strips the prefix only when more than the three prefix characters remain, so a name that
        ' is just "cbo" is kept as it is.
        If GetLookupTableName.Length > 3 Then
            Pref = Left(GetLookupTableName, 3)
            If Pref = "txt" Or Pref = "cbo" Then GetLookupTableName = GetLookupTableName.Substring(3)
        End If

        ' Get rid of suffix, if needed.
        If GetLookupTableName.Length > 2 Then
            Dim Suf As String = Right(GetLookupTableName, 2)
            If Suf = "ID" Then GetLookupTableName = Left(GetLookupTableName, GetLookupTableName.Length - 2)
        End If

        ' Any name starting with these words refers to one shared table, so variants of the same
        ' name map to it.
        If GetLookupTableName Like "Color*" Then GetLookupTableName = "Color"
        If GetLookupTableName Like "CouplerType*" Then GetLookupTableName = "CouplerType"

    End Function

    ''' <summary>
    ''' Adds a backslash only when Path lacks one: "Folder" and "Folder\" both give "Folder\x.mdb",
    ''' while an empty Path gives "\x.mdb".
    ''' </summary>
    Public Function MakeFileSpec(Path As String, FileName As String) As String

        Return Path & If(Right(Path, 1) = "\", "", "\") & FileName

    End Function

    ''' <summary>
    ''' Searches depth-first through all nested child controls and stops at the first name match.
    ''' </summary>
    Public Function ControlExists(ParentControl As Control, ChildControlName As String) As Boolean

        Dim ChildControl As Control
        Dim Rtn As Boolean = False

        For Each ChildControl In ParentControl.Controls
            If ChildControl.Name = ChildControlName Then
                Rtn = True
                Exit For
            End If
            If ChildControl.Controls.Count > 0 Then
                If ControlExists(ChildControl, ChildControlName) Then
                    Rtn = True
                    Exit For
                End If
            End If
        Next

        Return Rtn

    End Function

    Public Sub UnderConstruction()

        MsgBox("This feature is presently under construction, and will be available in a future update.")

    End Sub

    ''' <summary>
    ''' Appends by default; each call writes FileContents followed by a line break, in ASCII, so
    ''' characters outside ASCII do not keep their form.
    ''' </summary>
    Public Sub WriteTextFile(FileSpec As String, FileContents As String, Optional Append As Boolean = True)
        Dim sw As IO.StreamWriter

        Try
            sw = My.Computer.FileSystem.OpenTextFileWriter(FileSpec, Append, System.Text.Encoding.ASCII)
            sw.WriteLine(FileContents)
            sw.Close()
            sw.Dispose()
        Catch ex As Exception
            DisplayException(ex)
        End Try

    End Sub

    Public Function GetNumericDateString(Dt As System.DateTime, Optional Delimiter As String = "") As String
        ' Zero-pads each part so the result sorts as text: year, then a two-digit month (3 becomes
        ' 03), then the day, joined by Delimiter.
        Return Right("000" & Dt.Year.ToString, 4) & Delimiter & Right("0" & Dt.Month.ToString, 2) & Delimiter & Right("0" & Dt.Day.ToString, 2)
    End Function

    Public Function GetNumericTimeString(Dt As System.DateTime, Optional Delimiter As String = "") As String
        ' Hour, minute and second, each padded to two digits, in 24-hour form.
        Return Right("0" & Dt.Hour.ToString, 2) & Delimiter & Right("0" & Dt.Minute.ToString, 2) & Delimiter & Right("0" & Dt.Second.ToString, 2)
    End Function

    ''' <summary>
    ''' Returns the DisplayName that FieldList gives to the RollingStock field named TableName &amp;
    ''' "ID", or TableName itself when there is no such row.
    ''' </summary>
    Public Function GetUserListName(TableName As String) As String

        GetUserListName = TableName
        ' The table key is inserted as text in place of [arg1], while the field name is bound
        ' through the ? parameter.
        Const SqlCmd As String = "SELECT DisplayName FROM FieldList WHERE (TableListID = [arg1]) AND (FieldName = ?)"
        Dim sqlCmdActual As String
        Dim TableListID As Integer
        Dim da As OleDb.OleDbDataAdapter = Nothing
        Dim dt As New DataTable
        Dim DRow As DataRow

        Try
            TableListID = GetTableListID("RollingStock")
            sqlCmdActual = SqlCmd.Replace("[arg1]", TableListID.ToString)
            da = New OleDb.OleDbDataAdapter(sqlCmdActual, cn)
            da.SelectCommand.Parameters.AddWithValue("@FieldName", TableName & "ID")
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                DRow = dt.Rows(0)
                GetUserListName = CStr(DRow.Item(0))
            End If
        Catch ex As Exception
            DisplayException(ex)
        Finally
            DRow = Nothing
            dt.Dispose() : dt = Nothing
            da.Dispose() : da = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Creates and opens cn only when it is Nothing; an existing connection object is reused
    ''' without its state being checked.
    ''' </summary>
    Public Sub OpenConnection()

        Try
            If cn Is Nothing Then
                cn = New OleDb.OleDbConnection
                cn.ConnectionString = GetConnectionString()
                cn.Open()
            End If
        Catch ex As Exception
            ' A connection that failed to open is dropped, so that the next call tries again.
            cn = Nothing
            DisplayException(ex)
        End Try

    End Sub

    Public Sub CloseConnection()

        Try
            If cn IsNot Nothing Then
                cn.Close()
                cn.Dispose()
            End If
            ' Setting cn to Nothing lets the next OpenConnection build a new connection.
            cn = Nothing
        Catch ex As Exception
            DisplayException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the database file over any file already at BackupFileSpec.
    ''' </summary>
    Public Sub CreateBackup(BackupFileSpec As String)

        Try
            ' The shared connection is closed so that the file is not in use while it is copied.
            CloseConnection()
            My.Computer.FileSystem.CopyFile(GetDBFileSpec(), BackupFileSpec, True)
            ' The copy keeps the source's write time; old backups are found by the time they were made.
            IO.File.SetLastWriteTime(BackupFileSpec, DateAndTime.Now)
        Catch ex As Exception
            DisplayException(ex)
        Finally
            ' The connection is reopened whether the copy succeeded or failed.
            OpenConnection()
        End Try

    End Sub

    ''' <summary>
    ''' Makes daily and monthly backups when they are due and prunes old ones. When IsRegularBackup
    ''' is False, the backups are still made, but the last-backup dates and the shutdown flag are
    ''' not updated, so the next regular run does them again.
    ''' </summary>
    Public Sub DoAutoBackups(IsRegularBackup As Boolean)
        Dim Now As DateTime = DateAndTime.Now
        Dim BackupPath As String = GetBackupPath()
        Dim BackupFileSpec As String
        Dim dirinfo As IO.DirectoryInfo
        Dim finfs() As IO.FileInfo
        Dim finf As IO.FileInfo
        ' These settings are read before the Try block, so a setting that is missing or not
        ' numeric raises an error here that is not caught.
        Dim DailyBackupsToKeep As Integer = Convert.ToInt32(GetSettingValue("DaysToKeepDailyBackups"))
        Dim MonthlyBackupsToKeep As Integer = Convert.ToInt32(GetSettingValue("MonthsToKeepMonthlyBackups"))

        Try
            ' daily
            If (DateDiff(DateInterval.Day, Convert.ToDateTime(GetSettingValue("DateOfLastDailyBackup"), Globalization.CultureInfo.InvariantCulture), Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) >= 1) Then
                BackupFileSpec = MakeFileSpec(BackupPath, DailyBackupPrefix & GetNumericDateString(Now) & "_" & GetNumericTimeString(Now) & ".mdb")
                CreateBackup(BackupFileSpec)
                ' Records only the date, without the time, so the next daily backup is due on the
                ' next calendar day.
                If IsRegularBackup Then SetSettingValue("DateOfLastDailyBackup", Format(Now, "MM/dd/yyyy"))
            End If

            ' monthly
            If (DateDiff(DateInterval.Month, Convert.ToDateTime(GetSettingValue("DateOfLastMonthlyBackup"), Globalization.CultureInfo.InvariantCulture), Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) >= 1) Then
                BackupFileSpec = MakeFileSpec(BackupPath, MonthlyBackupPrefix & GetNumericDateString(Now) & "_" & GetNumericTimeString(Now) & ".mdb")
                CreateBackup(BackupFileSpec)
                If IsRegularBackup Then SetSettingValue("DateOfLastMonthlyBackup", Format(Now, "MM/dd/yyyy"))
            End If

            ' Cleanup runs on every call, even when no new backup was made.
            dirinfo = New IO.DirectoryInfo(BackupPath)
            finfs = dirinfo.GetFiles

            For Each finf In finfs

                ' Delete daily backups over n days old.
                If (finf.Name Like DailyBackupPrefix & "*.mdb") Then
                    ' Age is measured from the write time that CreateBackup sets. With a setting
                    ' of 7, a daily backup whose date is 8 days back is sent to the Recycle Bin,
                    ' while one 7 days back is kept.
                    If DateDiff(DateInterval.Day, finf.LastWriteTime, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > DailyBackupsToKeep Then
                        My.Computer.FileSystem.DeleteFile(MakeFileSpec(BackupPath, finf.Name), Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
                    End If
                End If

                ' Delete monthly backups over n months old.
                If (finf.Name Like MonthlyBackupPrefix & "*.mdb") Then
                    ' DateDiff by Month counts month boundaries, not elapsed days, so the last day
                    ' of one month and the first day of the next already differ by 1.
                    If DateDiff(DateInterval.Month, finf.LastWriteTime, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > MonthlyBackupsToKeep Then
                        My.Computer.FileSystem.DeleteFile(MakeFileSpec(BackupPath, finf.Name), Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
                    End If
                End If

            Next

            ' Set only after every step above finished without an exception.
            If IsRegularBackup Then SetSettingValue("BackupsCompletedAtLastShutDown", TrueText)
        Catch ex As Exception
            DisplayException(ex)
        End Try

    End Sub

    Public Sub CompactDB()
        ' https://www.vbforums.com/showthread.php?498977-Access-Compact-and-Repair

        Dim DBFileSpec As String = GetDBFileSpec()
        ' Hold.mdb keeps a copy of the current database so that it can be restored if compaction
        ' fails; Temp.mdb receives the compacted output.
        Dim OldFileSpec As String = MakeFileSpec(GetAppDataPath(), "Hold.mdb")
        Dim TempFileSpec As String = MakeFileSpec(GetAppDataPath(), "Temp.mdb")
        Dim DBFileSpecLock As String = GetDBFileSpec().Replace(".mdb", ".ldb")
        Dim SourceConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
        Dim DestinationConnectionString As String = SourceConnectionString
        Dim jro As JRO.JetEngine = New JRO.JetEngine()

        Try
            ' Leftover files from an earlier run are removed first, because CreateBackup and the
            ' compaction both write to these names.
            DeleteFileIfExists(OldFileSpec)
            DeleteFileIfExists(TempFileSpec)

            ' CreateBackup closes and reopens cn, so the connection is closed again below before
            ' compacting.
            CreateBackup(OldFileSpec)
            TempFileSpec = MakeFileSpec(GetAppDataPath(), "Temp.mdb")

            SourceConnectionString &= DBFileSpec
            ' The destination gets an engine type option so that the compacted file is written in
            ' a set format.
            DestinationConnectionString &= TempFileSpec & ";Jet OLEDB:Engine Type=5"

            CloseConnection()

            ' The source file must not be open, and the destination file must not exist yet.
            jro.CompactDatabase(SourceConnectionString, DestinationConnectionString)
            IO.File.Delete(DBFileSpec)
            ' RenameFile takes a bare file name, so Temp.mdb becomes the database in the same
            ' folder.
            My.Computer.FileSystem.RenameFile(TempFileSpec, DBFileName)
            IO.File.Delete(OldFileSpec)

        Catch ex As Exception
            DisplayException(ex)

            ' If compact didn't work, try to put everything back the way it was.
            If (IO.File.Exists(OldFileSpec)) Then
                ' Restoring means removing whatever database file remains and renaming the held
                ' copy back into its place.
                If (IO.File.Exists(DBFileSpec)) Then
                    Try
                        IO.File.Delete(DBFileSpec)
                    Catch ex2 As Exception
                        DisplayException(ex2)
                    End Try
                End If
                Try
                    My.Computer.FileSystem.RenameFile(OldFileSpec, DBFileName)
                Catch ex3 As Exception
                    DisplayException(ex3)
                End Try
            End If
        Finally
            ' Runs after success or after restoring, so the program keeps a shared connection
            ' either way.
            OpenConnection()
            jro = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the file when it is present; errors are displayed rather than passed to the caller.
    ''' </summary>
    Public Sub DeleteFileIfExists(FileSpec As String)
        Try
            If My.Computer.FileSystem.FileExists(FileSpec) Then
                IO.File.Delete(FileSpec)
            End If
        Catch ex As Exception
            DisplayException(ex)
        End Try
    End Sub

#End Region

End Module
