Imports TELTANORSystem.ConstantsAndStructures.Gen_Enumerations

Public Class ucPayvoucher
    ''' <summary>
    ''' These thresholds decide when the size arrows appear and how much growth AccomodateMe asks
    ''' for.
    ''' </summary>
    Public ReadOnly MinHeight As Integer = 150, MinWidth As Integer = 700

    Public Sub New()
        InitializeComponent()
        ' Clears the fixed dates set in the designer so that a fresh panel starts with no filters
        ' filled in.
        cmdClearSelection()
    End Sub

    Public Sub cmdClearSelection()
        Dim ctl As Control

        For Each ctl In Me.Controls
            ' Matches on the exact type, so subclasses of these controls are skipped. Only direct
            ' children of the panel are visited; controls inside a container are not reached.
            If ctl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORCheckBox) Then CType(ctl, TELTANORSystem.GUI.Controls.TELTANORCheckBox).Checked = False
            If ctl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORTextBox) Then CType(ctl, TELTANORSystem.GUI.Controls.TELTANORTextBox).Clear()
            If ctl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2) Then CType(ctl, TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2).ClearDate()
        Next
    End Sub

    Public ReadOnly Property PVFY() As String
        Get
            PVFY = qcbFY.Text
        End Get
    End Property

    ''' <summary>
    ''' Like the setters below, this only replaces the field reference. The new box is not added to
    ''' Controls. Because the field is WithEvents, the Handles clauses move to the new object.
    ''' </summary>
    Public Property PVLoNumber() As TextBox
        'Allows users of this control to set or retrieve TELTANORTextBoxes that sets or retrieves the beginning of the Pay Voucher # range
        Get
            Return qtbPVLo
        End Get
        Set(ByVal value As TextBox)
            qtbPVLo = value
        End Set
    End Property

    Public Property PVHiNumber() As TextBox
        'Allows users of this control to set or retrieve TELTANORTextBoxes that sets or retrieves the ending of the Pay Voucher # range
        Get
            Return qtbPVHi
        End Get
        Set(ByVal value As TextBox)
            qtbPVHi = value
        End Set
    End Property

    Public Property BatchLoNumber() As TextBox
        'Allows users of this control to set or retrieve TELTANORTextBoxes that sets or retrieves the beginning of the Batch # range
        Get
            Return qtbBatchLo
        End Get
        Set(ByVal value As TextBox)
            qtbBatchLo = value
        End Set
    End Property

    Public Property BatchHiNumber() As TextBox
        'Allows users of this control to set or retrieve TELTANORTextBoxes that sets or retrieves the ending of the Batch # range
        Get
            Return qtbBatchHi
        End Get
        Set(ByVal value As TextBox)
            qtbBatchHi = value
        End Set
    End Property

    Public Property VendorLoNumber() As TextBox
        'Allows users of this control to set or retrieve TELTANORTextBoxes that sets or retrieves the beginning of the Vendor # range
        Get
            Return qtbVendorLo
        End Get
        Set(ByVal value As TextBox)
            qtbVendorLo = value
        End Set
    End Property

    Public Property VendorHiNumber() As TextBox
        'Allows users of this control to set or retrieve TELTANORTextBoxes that sets or retrieves the ending of the Vendor # range
        Get
            Return qtbVendorHi
        End Get
        Set(ByVal value As TextBox)
            qtbVendorHi = value
        End Set
    End Property

    Public Property PVDescription() As TextBox
        'Allows users of this control to set or retrieve TELTANORTextBoxes that sets or retrieves the PV description
        Get
            Return qtbDescription
        End Get
        Set(ByVal value As TextBox)
            qtbDescription = value
        End Set
    End Property

    Public Property InvoiceBegin() As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        'Allows users of this control to set or retrieve the TELTANORDateTimePicker2 that sets or retrieves the beginning of the invoice date range
        Get
            Return qdpInvoiceBegin
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
            qdpInvoiceBegin = value
        End Set
    End Property

    Public Property InvoiceEnd() As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        'Allows users of this control to set or retrieve the TELTANORDateTimePicker2 that sets or retrieves the ending of the invoice date range
        Get
            Return qdpInvoiceEnd
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
            qdpInvoiceEnd = value
        End Set
    End Property

    Public Property EnteredBegin() As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        'Allows users of this control to set or retrieve the TELTANORDateTimePicker2 that sets or retrieves the beginning of the entered date range
        Get
            Return qdpEnteredBegin
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
            qdpEnteredBegin = value
        End Set
    End Property

    Public Property EnteredEnd() As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        'Allows users of this control to set or retrieve the TELTANORDateTimePicker2 that sets or retrieves the ending of the entered date range
        Get
            Return qdpEnteredEnd
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
            qdpEnteredEnd = value
        End Set
    End Property

    Public Property PaidBegin() As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        'Allows users of this control to set or retrieve the TELTANORDateTimePicker2 that sets or retrieves the beginning of the paid date range
        Get
            Return qdpPaidBegin
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
            qdpPaidBegin = value
        End Set
    End Property

    Public Property PaidEnd() As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        'Allows users of this control to set or retrieve the TELTANORDateTimePicker2 that sets or retrieves the ending of the paid date range
        Get
            Return qdpPaidEnd
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
            qdpPaidEnd = value
        End Set
    End Property

    Public Property AuditID() As TextBox
        'Allows users of this control to set or retrieve TELTANORTextBoxes that sets or retrieves the PV audit ID
        Get
            Return qtbAuditID
        End Get
        Set(ByVal value As TextBox)
            qtbAuditID = value
        End Set
    End Property

    Public Property UnpaidVouchers() As TELTANORSystem.GUI.Controls.TELTANORCheckBox
        'Allows users of this control to set or retrieve the TELTANORChecBox that indicates whether the PV is paid or not
        Get
            Return qcbUnpaidVouchers
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORCheckBox)
            qcbUnpaidVouchers = value
        End Set
    End Property

    Private Sub ucPayvoucher_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The due dates are cleared before the enable check, so a picker that ends up disabled
        ' never holds a date.
        qdpPaymentDueBegin.ClearDate()
        qdpPaymentDueEnd.ClearDate()

        ' The due-date pickers can be used only when this user security flag is set. Otherwise
        ' both are locked and stay empty.
        If _APDCTLUserSec.Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch Then
            qdpPaymentDueBegin.Enabled = True
            qdpPaymentDueBegin.Editable = True
            qdpPaymentDueEnd.Enabled = True
            qdpPaymentDueEnd.Editable = True
        Else
            qdpPaymentDueBegin.Enabled = False
            qdpPaymentDueBegin.Editable = False
            qdpPaymentDueEnd.Enabled = False
            qdpPaymentDueEnd.Editable = False
        End If

        modGlobal.LoadFYCombobox(qcbFY, False, True, True)
        ' Loading the years can widen the combo. The audit label is pushed right so the two don't
        ' overlap, and the audit box follows the label. The label only ever moves right.
        If (qcbFY.Left + qcbFY.Width) > qlAuditID.Left Then qlAuditID.Left = qcbFY.Left + qcbFY.Width
        qtbAuditID.Left = qlAuditID.Left + qlAuditID.Width
    End Sub

    Private Sub NumberKeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles _
        qtbPVLo.KeyPress, _
        qtbVendorHi.KeyPress, _
        qtbVendorLo.KeyPress, _
        qtbPVHi.KeyPress, _
        qtbBatchLo.KeyPress, _
        qtbBatchHi.KeyPress


        ' Only digits and Backspace get through. Audit ID and Description are not wired here, so
        ' they take any character.
        If Not IsNumeric(e.KeyChar) Then
            If e.KeyChar = ChrW(Keys.Back) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        Else
            e.Handled = False
        End If
    End Sub

    ''' <summary>
    ''' Paid-date criteria are turned off while unpaid vouchers are requested, since an unpaid
    ''' voucher has no paid date.
    ''' </summary>
    Private Sub qcbUnpaidVouchers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qcbUnpaidVouchers.CheckedChanged
        'Where the user has requested unpaid vouchers then remove the criteria which captures vouchers that have been paid (as these cannot be unpaid vouchers)
        qdpPaidBegin.Enabled = Not qcbUnpaidVouchers.Checked
        qdpPaidEnd.Enabled = Not qcbUnpaidVouchers.Checked
    End Sub

    Public Property PaymentDueBegin() As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        'Allows users of this control to set or retrieve the TELTANORDateTimePicker2 that sets or retrieves the beginning of the payment due date range
        Get
            Return qdpPaymentDueBegin
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
            qdpPaymentDueBegin = value
        End Set
    End Property

    Public Property PaymentDueEnd() As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        'Allows users of this control to set or retrieve the TELTANORDateTimePicker2 that sets or retrieves the ending of the payment due date range
        Get
            Return qdpPaymentDueEnd
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
            qdpPaymentDueEnd = value
        End Set
    End Property

    Private Sub qdpPaymentDueBegin_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpPaymentDueBegin.Validating
        ' The allowed window is the fiscal year range taken from the login.
        Dim DateFrom As Date = GlobalServerCalls.GlobalLoginSoftwareDateFrom
        Dim DateTo As Date = GlobalServerCalls.GlobalLoginSoftwareDateTo

        ' A zero date means the picker is empty, so there is nothing to check. The range is
        ' inclusive at both ends.
        If Not modGlobal.isZeroDate(qdpPaymentDueBegin.DateOnScreen) Then
            ' This only warns. e.Cancel is never set, so focus can still leave and the
            ' out-of-range date stays in the picker.
            If qdpPaymentDueBegin.DateOnScreen < DateFrom Or qdpPaymentDueBegin.DateOnScreen > DateTo Then
                MsgBox("Please enter a date within the fiscal year: " & modGlobal.FormatTELTANORDateString(DateFrom) _
                  & " - " & modGlobal.FormatTELTANORDateString(DateTo), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, _
                  "Validate Due Date")
            End If
        End If
    End Sub

    Private Sub qdpPaymentDueEnd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpPaymentDueEnd.Validating
        Dim DateFrom As Date = GlobalServerCalls.GlobalLoginSoftwareDateFrom
        Dim DateTo As Date = GlobalServerCalls.GlobalLoginSoftwareDateTo

        If Not modGlobal.isZeroDate(qdpPaymentDueEnd.DateOnScreen) Then
            If qdpPaymentDueEnd.DateOnScreen < DateFrom Or qdpPaymentDueEnd.DateOnScreen > DateTo Then
                MsgBox("Please enter a date within the fiscal year: " & modGlobal.FormatTELTANORDateString(DateFrom) _
                  & " - " & modGlobal.FormatTELTANORDateString(DateTo), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, _
                  "Validate Due Date")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both arguments are how many pixels the host should add. For example, a height of 120 with
    ''' MinHeight 150 gives heighten = 30.
    ''' </summary>
    Public Event AccomodateMe(widen As Integer, heighten As Integer)

    Private Sub ucPayvoucher_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        Try
            ' The key-up handlers are removed when the panel is detached and added again when it
            ' is attached. Any exception is swallowed, so reparenting never throws from here.
            If Me.Parent Is Nothing Then
                modGlobal.RemoveHandlersForTELTANORTextBoxKeyup(Me)
            Else
                modGlobal.AddHandlersForTELTANORTextBoxKeyup(Me)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub uc_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Each arrow shows only while its dimension is below the minimum. Reaching the minimum
        ' exactly hides it.
        qlSize1.Visible = Me.Height < MinHeight
        qlSize2.Visible = Me.Width < MinWidth
    End Sub

    Private Sub qlSize1_Click(sender As Object, e As System.EventArgs) Handles qlSize1.Click
        RaiseEvent AccomodateMe(0, MinHeight - Me.Height)
    End Sub

    Private Sub qlSize2_Click(sender As Object, e As System.EventArgs) Handles qlSize2.Click
        RaiseEvent AccomodateMe(Me.MinWidth - Me.Width, 0)
    End Sub
    Private Sub qtbPVLo_Enter(sender As Object, e As EventArgs) Handles qtbPVLo.Enter, qtbPVHi.Enter, qtbVendorLo.Enter, qtbVendorHi.Enter,
    qtbDescription.Enter, qtbBatchHi.Enter, qtbBatchLo.Enter, qtbAuditID.Enter

        ' Selecting all lets typing replace the previous value. TryCast leaves any other sender
        ' alone.
        Dim txt As TELTANORSystem.GUI.Controls.TELTANORTextBox = TryCast(sender, TELTANORSystem.GUI.Controls.TELTANORTextBox)
        If txt IsNot Nothing Then
            txt.SelectAll()
        End If
    End Sub
End Class
