Imports System.Data.OleDb

''' <summary>
''' Shows every row of the Setting table, one label and text box a setting. Read-only settings are
''' shown locked; the others are checked and saved with SetSettingValue.
''' </summary>
Public Class frmSystemSettings

    ''' <summary>
    ''' One label and text box per Setting row are built at run time; NewTop places each pair below
    ''' the last.
    ''' </summary>
    Private Sub frmSystemSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim da As OleDbDataAdapter
        Dim dt As New DataTable
        Dim txt As TextBox
        Dim lbl As Label
        Dim NewTop As Integer = 8

        Try
            da = New OleDbDataAdapter("SELECT * FROM Setting ORDER BY SettingID", cn)
            da.Fill(dt)

            For Each dr As DataRow In dt.Rows
                txt = New TextBox
                With txt
                    ' Save and DataOK strip the three-letter prefix with Substring(3) and find the
                    ' label by "lbl" plus the name, so both prefixes must stay three characters.
                    .Name = "txt" & CStr(dr("SettingName"))
                    .Text = TextHandling.EmptyStringIfNull(dr("SettingValue"))
                    .Left = 240
                    .Top = NewTop
                    .Width = 240
                    ' Read-only settings are shown in the system colour and cannot be changed.
                    .Enabled = Not CBool(dr("IsReadOnly"))
                    If Not .Enabled Then .BackColor = SysControlColor
                End With
                pnlMain.Controls.Add(txt)

                lbl = New Label
                With lbl
                    .Name = "lbl" & CStr(dr("SettingName"))
                    .Text = AppSpecific.AddDisplaySpaces(CStr(dr("SettingName"))) & ":"
                    .TextAlign = System.Drawing.ContentAlignment.MiddleRight
                    .Left = 8
                    .Top = NewTop
                    .Width = 224
                    .Height = txt.Height
                End With
                pnlMain.Controls.Add(lbl)

                ' With text boxes 20 pixels high, rows sit at 8, 36, 64 and so on.
                NewTop += txt.Height + 8
            Next

            dt.Dispose()
            da.Dispose()
        Catch ex As Exception
            DisplayException(ex)
        End Try

    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click

        ' Nothing is saved unless every box passes, and disabled read-only boxes are skipped, so
        ' they are never written.
        If DataOK() Then
            For Each ctl As Control In pnlMain.Controls
                If TypeOf ctl Is TextBox And ctl.Enabled Then
                    AppSpecific.SetSettingValue(ctl.Name.Substring(3), ctl.Text.Trim)
                End If
            Next
            Me.Close()
        End If

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' The two backup counts must be whole numbers of 0 or more; the names (SettingValue is
    ''' Text(100)) 1 to 100 characters. Every fault goes into one message.
    ''' </summary>
    Private Function DataOK() As Boolean

        Dim ErrMsg As String = ""
        Dim OldMsg As String
        Dim Count As Integer
        Dim SettingName As String

        For Each ctl As Control In pnlMain.Controls
            If TypeOf ctl Is TextBox And ctl.Enabled Then
                ' The snapshot lets the code tell whether this box added a fault, which decides
                ' its label's colour.
                OldMsg = ErrMsg
                SettingName = ctl.Name.Substring(3)
                Select Case SettingName
                    Case "DaysToKeepDailyBackups", "MonthsToKeepMonthlyBackups"
                        ' Blank text, "1.5" and "-2" all fail here; "0" is accepted.
                        If Not Integer.TryParse(ctl.Text.Trim, Count) OrElse Count < 0 Then
                            AddText(ErrMsg, AppSpecific.AddDisplaySpaces(SettingName) & " must be a whole number of 0 or more.")
                        End If
                    Case Else
                        ' ErrMsg is passed on, so any fault found there joins the same message and
                        ' the snapshot comparison sees it.
                        ControlHandling.CheckTextBox(CType(ctl, TextBox), AppSpecific.AddDisplaySpaces(SettingName), ErrMsg, 100, True)
                End Select
                ' A label is reset when its box passes, so a corrected field loses its warning
                ' colour on the next Save.
                pnlMain.Controls("lbl" & SettingName).BackColor = If(ErrMsg = OldMsg, SystemColors.Control, WarningBackColor)
            End If
        Next

        If ErrMsg.Length = 0 Then
            Return True
        Else
            MsgBox(ErrMsg)
            Return False
        End If

    End Function

End Class
