' A user control holding a warrant-number search box that carries its value across detach and
' re-attach. When the control gains a parent, it fetches the stored setting into SearchAAUPDTWrNo
' and copies it into the box. When it loses its parent, it copies the box's numeric text back to
' SearchAAUPDTWrNo. Pressing Enter or keypad plus in the box clicks the main form's retrieve item.
Imports QSSGUI = TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Public Class ucAAUpdate


    Sub cmdClearSelection()
        Dim ctl As Control
        For Each ctl In Controls
            ' Exact type comparison, so subclasses of these controls and controls nested inside
            ' containers are not cleared.
            If ctl.GetType Is GetType(QSSGUI.TELTANORCheckBox) Then CType(ctl, QSSGUI.TELTANORCheckBox).Checked = False
            If ctl.GetType Is GetType(QSSGUI.TELTANORTextBox) Then CType(ctl, QSSGUI.TELTANORTextBox).Clear()
            If ctl.GetType Is GetType(QSSGUI.TELTANORDateTimePicker2) Then CType(ctl, QSSGUI.TELTANORDateTimePicker2).ClearDate()
        Next
    End Sub

    Property WarrantNumber() As TextBox
        Get
            Return txtWarrant
        End Get
        Set(ByVal value As TextBox)
            txtWarrant = value
        End Set
    End Property
    Sub LoadSearchSettings()
        Try
            Dim nWR As String
            nWR = SearchAAUPDTWrNo
            ' Non-numeric or empty values leave the box unchanged, and a numeric string that CInt
            ' cannot convert throws into the Catch.
            If IsNumeric(nWR) Then WarrantNumber.Text = CoreRoutines.GetFixedLengthString(CInt(nWR), 8, "0"c, False)
        Catch ex As Exception
            'Continue
        End Try
    End Sub
    Sub ApplySearchSettings()
        SearchAAUPDTWrNo = QSSXDSProxy.SettingValue("GENERAL", "SEARCHAAUPDTWRNO", "")
    End Sub
    Function SaveSearchSettings_XDS() As Integer
        Return QSSXDSProxy.AddSettingsUpdate("GENERAL", "SEARCHAAUPDTWRNO", WarrantNumber.Text, "SEARCHAAUPDTWRNO", False)
    End Function

    Sub SaveSearchSettings()
        Dim nWarrNum As String = WarrantNumber.Text
        ' Empty or non-numeric text stores "", so the next load leaves the box untouched.
        If (IsNumeric(nWarrNum)) Then
            SearchAAUPDTWrNo = nWarrNum
        Else
            SearchAAUPDTWrNo = ""
        End If
    End Sub

    Private Sub txtWarrant_KeyUp(sender As Object, e As KeyEventArgs) Handles txtWarrant.KeyUp
        Try
            If Not e Is EventArgs.Empty Then
                ' Only unmodified keys trigger the search.
                If Not e.Alt AndAlso Not e.Control AndAlso Not e.Shift Then
                    If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Add Then
                        e.Handled = True
                        e.SuppressKeyPress = True
                        ' Clicking only when enabled avoids starting a retrieve the main form has
                        ' disabled.
                        If EntryPoint._mainForm.tsmRetrieveData.Enabled Then EntryPoint._mainForm.tsmRetrieveData.PerformClick()
                    End If
                End If
            End If
        Catch ex As Exception
            'Continue
        End Try
    End Sub

    Private Sub ucAAUpdate_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub ucAAUpdate_ParentChanged(sender As Object, e As EventArgs) Handles MyBase.ParentChanged
        Try
            If Parent Is Nothing Then
                RemoveHandlersForTELTANORTextBoxKeyup(Me)
            Else
                AddHandlersForTELTANORTextBoxKeyup(Me)
            End If
        Catch ex As Exception
            'Continue
        End Try
        If Me.Parent Is Nothing Then
            'Saving search settings when UserControl is no longer parented to another control
            Call SaveSearchSettings()
        Else
            'Loading search settings into UserControl
            Call ApplySearchSettings()
            ' ApplySearchSettings must run first, since LoadSearchSettings reads the value it
            ' fetched.
            Call LoadSearchSettings()
        End If
    End Sub

End Class
