Public Module ConstantsAndEnums

  ' =============== Program-Wide Constants ===============

  ' API integers
  Public Const NoSelection As Integer = -1              ' Indicates no ListBox selection
  Public Const NotFound As Integer = -1                 ' IndexOf() value for not found
  ''' <summary>
  ''' Gives OK and Cancel buttons with Cancel as the default, so pressing Enter does not confirm.
  ''' </summary>
  Public Const ConfirmStyle As Integer = MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2

  ' String constants
  Public Const WhereClauseStub As String = "WHERE "
  Public Const NullLiteral As String = "NULL"
  Public Const EmptyString As String = ""
  Public Const Space As String = " "
  Public Const MessageDelimiter As String = "  "
  Public Const Comma As String = ","
  Public Const Apostrophe As String = "'"
  Public Const Pipe As String = "|"
  Public Const EqualSign As String = "="
  Public Const Hyphen As String = "-"
  Public Const Underscore As String = "_"
  Public Const Backslash As String = "\"
  Public Const Period As String = "."
  Public Const Colon As String = ":"
  Public Const Semicolon As String = ";"

  ' Date formats
  Public Const DateHideFormat As String = " "
  ''' <summary>
  ''' These two strings are compared against DateTimePicker.CustomFormat to tell whether a date is
  ''' set, so changing either one changes that test.
  ''' </summary>
  Public Const DateShowFormat As String = " MM/dd/yyy"
  Public Const DateFormat6 As String = "MM/dd/yy"
  Public Const DateFormat8 As String = "MM/dd/yyyy"

  ' Miscellaneous
  Public Const MaxTextBoxLength As Integer = 50   ' Standard maximum length of a text field
  ' Color definitions for GUI elements
  Public ReadOnly GrayedOutColor As Color = Color.Gray
  Public ReadOnly AlertColor As Color = Color.Red
  Public ReadOnly NormalBackColor As Color = SystemColors.Window
  Public ReadOnly ControlBackColor As Color = SystemColors.Control
  Public ReadOnly WarningBackColor As Color = Color.LightPink
  Public ReadOnly TransparentBackColor As Color = Color.Transparent
  Public ReadOnly LockedBackColor = &HFFFFC0
  Public ReadOnly BlueLockedBackColor As Color = Color.FromArgb(192, 255, 255)

  ' Standard DPI values
  Public Const DefaultDpiX As Integer = 96
  Public Const DefaultDpiY As Integer = 96

  ' Form Scaling factors
  Public XScale As Double
  Public YScale As Double

  ' System's current user
  Public ReadOnly Property UserName As String = Environment.UserName

  ' Version information for this build
  Public ReadOnly BuildInfo As System.Diagnostics.FileVersionInfo =
                  System.Diagnostics.FileVersionInfo.GetVersionInfo(Application.ExecutablePath)

  '=============== ENUMERATION DECLARATIONS ===============

  Public Enum FormModeEnum
    Add
    Edit
  End Enum

End Module
