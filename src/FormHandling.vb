Public Module FormHandling

#Region "Form Handling"
  ' These two routines allow us to save the current values of the supplied TopLevel
  ' and determine if that form has changed.

  ' This routine saves the values of all of the data-containing controls in the
  ' TopLevel and its children (if applicable).  The tag property of the Control,
  ' ListBox item or CheckListItem is assigned to the current value of each object
  ' in the control, except for ListBoxes and CheckListBoxes.  The Tag value of a
  ' source listbox is assigned to a copy of all its items, including the
  ' item count.  In the receiving listbox or checklistbox, this Tag value will be
  ' set to the total number of items in the listbox or checklistbox at the time of
  ' the save, which is ignored in initial form activation, but will be used at
  ' unload time to determine if any items have been added/removed as a result of
  ' any transfers that may have changed the total count of items.

  Public Sub SaveValues(Parent As Control)
    ' Overwrites each data control's Tag, so any other use of those Tags is lost. Call this after
    ' loading values and before HasChanged.
    For Each ctl As Control In Parent.Controls
      If TypeOf ctl Is TextBox Then
        ctl.Tag = ctl.Text
      ElseIf TypeOf ctl Is DateTimePicker Then
        Dim DTP As DateTimePicker = CType(ctl, DateTimePicker)
        ' The displayed Text is stored, so a picker that goes from blank to showing a date counts
        ' as changed even if Value is the same.
        ctl.Tag = DTP.Text
      ElseIf TypeOf ctl Is CheckBox Then
        Dim chk As CheckBox = CType(ctl, CheckBox)
        ctl.Tag = chk.Checked
      ElseIf TypeOf ctl Is RadioButton Then
        Dim opt As RadioButton = CType(ctl, RadioButton)
        ctl.Tag = opt.Checked
      ElseIf TypeOf ctl Is ComboBox Then
        Dim cbo As ComboBox = CType(ctl, ComboBox)
        ctl.Tag = cbo.SelectedIndex
      ElseIf TypeOf ctl Is ListBox Then
        Dim lbx As ListBox = CType(ctl, ListBox)
        ctl.Tag = lbx.Items.Cast(Of Object).ToArray
      ElseIf TypeOf ctl Is ListView Then
        Dim lvw As ListView = CType(ctl, ListView)
        ctl.Tag = lvw.SelectedIndices.Cast(Of Integer).ToArray
      Else
        ' intentionally blank
      End If
      ' Children of containers such as panels and group boxes are saved too.
      If ctl.Controls.Count > 0 Then SaveValues(ctl)       ' Recursively process all other controls.
    Next
  End Sub

  Public Function HasChanged(Parent As Control, Optional IncludeListBoxes As Boolean = True,
                             Optional IncludeListViews As Boolean = True) As Boolean

    ' Compares the current values of the Parent control with the
    ' initialized Tag properties of the Parent's data controls.
    ' Any difference returns True.

    Dim differ As Boolean = False

    For Each ctl As Control In Parent.Controls
      If TypeOf ctl Is TextBox Then
        differ = (ctl.Tag <> ctl.Text)
      ElseIf TypeOf ctl Is DateTimePicker Then
        Dim dtp As DateTimePicker = CType(ctl, DateTimePicker)
        differ = (ctl.Tag <> dtp.Text)
      ElseIf TypeOf ctl Is CheckBox Then
        Dim chk As CheckBox = CType(ctl, CheckBox)
        differ = (ctl.Tag <> chk.Checked)
      ElseIf TypeOf ctl Is RadioButton Then
        Dim opt As RadioButton = CType(ctl, RadioButton)
        differ = (ctl.Tag <> opt.Checked)
      ElseIf TypeOf ctl Is ComboBox Then
        Dim cbo As ComboBox = CType(ctl, ComboBox)
        differ = (ctl.Tag <> cbo.SelectedIndex)
      ElseIf TypeOf ctl Is ListBox And IncludeListBoxes Then
        Dim lbx As ListBox = CType(ctl, ListBox)
        differ = Not CType(ctl.Tag, Object()).SequenceEqual(lbx.Items.Cast(Of Object))
      ElseIf TypeOf ctl Is ListView And IncludeListViews Then
        Dim lvw As ListView = CType(ctl, ListView)
        differ = Not CType(ctl.Tag, Integer()).SequenceEqual(lvw.SelectedIndices.Cast(Of Integer))
      Else
        ' intentionally blank
      End If
      If Not differ And ctl.Controls.Count > 0 Then differ = HasChanged(ctl, IncludeListBoxes, IncludeListViews)       ' Recursively process all other controls.
      ' Exit at once, since the next control's comparison would overwrite differ.
      If differ Then Exit For
    Next

    Return differ
  End Function

  ''' <summary>
  ''' Undoes the pink set by the check routines. Labels colored by CheckDTPDate are not reset.
  ''' </summary>
  Public Sub ResetBackColors(TopLevel As Control)
    ' Loop through the form looking for a TextBox, DateTimePicker or ComboBox.  If found,
    ' reset its background color to the standard NormalBackColor defined elsewhere.

    For Each ctl As Control In TopLevel.Controls
      If TypeOf ctl Is TextBox Or
         TypeOf ctl Is ComboBox Or
         TypeOf ctl Is DateTimePicker Then
        ctl.BackColor = NormalBackColor
      ElseIf TypeOf ctl Is CheckBox Then
        ctl.BackColor = ControlBackColor
      End If
      If ctl.Controls.Count > 0 Then ResetBackColors(ctl)
    Next
  End Sub

#End Region

#Region "Scaling for different monitors"

  ' Applies scaling to the provided 96x96 coordinate, based on the scale factors
  ' We need in this form.

  Public Function XPix(BaseXPixels As Integer) As Integer
    ' CType rounds to the nearest integer with ties to even: 5 at 1.25 is 6.25, giving 6, and 3 at
    ' 1.5 is 4.5, giving 4.
    Return CType(BaseXPixels * XScale, Integer)
  End Function

  Public Function YPix(BaseYPixels As Integer) As Integer
    Return CType(BaseYPixels * YScale, Integer)
  End Function

#End Region

End Module
