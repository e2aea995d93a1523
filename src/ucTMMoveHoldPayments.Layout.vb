' Keeps the control's layout and the main form's fiscal-year toolbar in step with the chosen
' transaction type and with whether the control is hosted. When a parent is attached or removed,
' the control wires or unwires its key-up handlers, loads or saves search settings, and sets the
' fiscal-year combo. ShowControls picks which lookup, group box and panel appear for TNXType. Both
' paths then derive the fiscal-year menu and reset button from the combo's final state, so the
' combo must be set first. When the control is too small, it raises AccomodateMe with the extra
' width or height it needs.
Imports QSSNET
Imports QSSNET.[Shared]
Imports QSSNET.[Shared].Windows
Imports QSSNET.[Shared].Security
Imports QSSNET.[Shared].Utilities
Imports CybeLia.PCL010Manager
Imports CybeLia.UserSecurityManager

Partial Public Class ucTMMoveHoldPayments
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' widen and heighten are the extra pixels requested from the host. Callers below pass
    ''' shortfalls, or zero for the unchanged direction.
    ''' </summary>
    Public Delegate Sub AccomodateMeEventHandler(widen As Integer, heighten As Integer)
    Public Delegate Sub NotifyCompleteCLEventHandler(payables As PCL010Manager.PayablesSearchResult())
    Public Delegate Sub NotifyCompleteEventHandler(sender As Object, e As EventArgs)

    Private Sub ucTMMoveHoldPayments_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        ' Any exception from handler wiring is swallowed, so the settings and toolbar steps below
        ' still run.
        Try
            If (Parent Is Nothing) Then
                RemoveHandlersForTELTANORTextBoxKeyup(Me)
            Else
                AddHandlersForTELTANORTextBoxKeyup(Me)
            End If
        Catch ex As Exception
        End Try

        ' On detach, settings are saved as the control leaves. On attach, they are loaded after
        ' the combo is set.
        If Parent Is Nothing Then
            SaveSearchSettings()
            _mainForm.tcbFY.Visible = False
            _mainForm.tcbFY.Enabled = USERSEC_CHGFY.AllowChange
        Else
            ' Only "CL" shows the combo. Enabling it needs both the PCL010 fiscal-year right and
            ' the general change right.
            If TNXType = "CL" Then
                _mainForm.tcbFY.Visible = True
                _mainForm.tcbFY.Enabled = USERSEC_PCL010.AllowFiscalYearChange AndAlso USERSEC_CHGFY.AllowChange
            Else
                _mainForm.tcbFY.Visible = False
                _mainForm.tcbFY.Enabled = USERSEC_CHGFY.AllowChange
            End If
            LoadSearchSettings()
        End If
        ' The menu item and reset button are active only when the combo is both visible and
        ' enabled.
        _mainForm.tsmFY.Enabled = _mainForm.tcbFY.Enabled And _mainForm.tcbFY.Visible
        _mainForm.tsbResetFY.Visible = _mainForm.tcbFY.Enabled And _mainForm.tcbFY.Visible
        _mainForm.tsmResetFY.Enabled = _mainForm.tcbFY.Enabled And _mainForm.tcbFY.Visible
    End Sub

    Private Sub ShowControls()
        _mainForm.tcbFY.Visible = False
        _mainForm.tcbFY.Enabled = USERSEC_CHGFY.AllowChange
        Select Case TNXType
            ' An empty type hides all criteria and turns the label red until a type is chosen.
            Case ""
                QsspoReqLookup1.Visible = False
                GroupBox1.Visible = False
                pnlCL.Visible = False
                qlTNXType.ForeColor = Color.Red
                _mainForm.DisplayStatus("Transaction Type must be specified", "", False, False)
            Case "PO"
                QsspoReqLookup1.Visible = True
                GroupBox1.Visible = False
                pnlCL.Visible = False
                ' The lookup is widened to its preferred size so it isn't clipped. It is never
                ' narrowed.
                If QsspoReqLookup1.Width < QsspoReqLookup1.PreferredSize.Width Then
                    QsspoReqLookup1.Width = QsspoReqLookup1.PreferredSize.Width
                End If

                qlTNXType.ForeColor = SystemColors.ControlText
                _mainForm.DisplayStatus("", "", False, False)
                ' The label uses the selected item's text after its first five characters,
                ' followed by " Range:".
                qlTnxRange.Text = qdlTNXType.SelectedItem.ToString.Substring(5) + " Range:"
            Case "CL"
                QsspoReqLookup1.Visible = False
                ' Placing pnlCL 105 below the box top puts it under the 105-pixel area the other
                ' types use.
                GroupBox1.Height = 169
                pnlCL.Top = GroupBox1.Top + 105
                ' With Top 20, the bottom plus a 2-pixel margin is 191. At Height 150, the host is
                ' asked for 41 more pixels.
                If GroupBox1.Top + GroupBox1.Height + 2 > Height Then
                   RaiseEvent AccomodateMe(0, (GroupBox1.Top + GroupBox1.Height + 2 - Height))
                End If
                GroupBox1.Visible = True
                pnlCL.Visible = True
                qlTNXType.ForeColor = SystemColors.ControlText
                _mainForm.DisplayStatus("", "", False, False)
                _mainForm.tcbFY.Visible = True
                _mainForm.tcbFY.Enabled = USERSEC_PCL010.AllowFiscalYearChange AndAlso USERSEC_CHGFY.AllowChange
                qlTnxRange.Text = qdlTNXType.SelectedItem.ToString.Substring(5) + " Range:"
            Case Else
                QsspoReqLookup1.Visible = False
                GroupBox1.Height = 105
                GroupBox1.Visible = True
                pnlCL.Visible = False
                qlTNXType.ForeColor = SystemColors.ControlText
                _mainForm.DisplayStatus("", "", False, False)
                qlTnxRange.Text = qdlTNXType.SelectedItem.ToString.Substring(5) + " Range:"
        End Select
        ' This is recomputed after the Select, since "CL" may have shown the combo.
        _mainForm.tsmFY.Enabled = _mainForm.tcbFY.Enabled And _mainForm.tcbFY.Visible
        _mainForm.tsbResetFY.Visible = _mainForm.tcbFY.Enabled And _mainForm.tcbFY.Visible
        _mainForm.tsmResetFY.Enabled = _mainForm.tcbFY.Enabled And _mainForm.tcbFY.Visible
    End Sub


#Region " Make sure control's size is reasonable"
    ''' <summary>
    ''' The warning labels appear only while the control is below its minimum size.
    ''' </summary>
    Private Sub uc_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        qlSize1.Visible = Height < MinHeight
        qlSize2.Visible = Width < MinWidth
    End Sub

    Private Sub qlSize1_Click(sender As Object, e As EventArgs) Handles qlSize1.Click
        ' For example, with MinHeight 300 and Height 260, clicking requests 40 more pixels of
        ' height.
        RaiseEvent AccomodateMe(0, MinHeight - Height)
    End Sub

    Private Sub qlSize2_Click(sender As Object, e As EventArgs) Handles qlSize2.Click
        RaiseEvent AccomodateMe(MinWidth - Width, 0)
    End Sub

#End Region

End Class
