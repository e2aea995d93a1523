' Provides a Windows Forms search panel for travel claims, with lower and upper bounds for claim,
' batch and vendor numbers, date ranges, a mileage Y/N flag and an unpaid-vouchers switch. The
' constructor clears every input, and the Load handler clears the date pickers, sets payment-due
' access from the user's security flag, fills the fiscal-year list and then restores the last
' search from modGlobal. SaveSearchSettings writes the panel back to those same modGlobal fields,
' so a host must call it for the next Load to restore the values. Key, text and check handlers
' limit what the inputs accept, and the size handlers ask the host for more room through
' AccomodateMe.
Option Explicit On
Imports QSSNETShared
Imports TELTANORSystem.GUI.Controls

Public Class ucTravelclaims

    '=============================== Required properties==========================================
    Public ReadOnly MinHeight As Integer = 193
    ''' <summary>
    ''' Smallest width the layout fits; uc_SizeChanged and qlSize2_Click compare against it.
    ''' </summary>
    Public ReadOnly MinWidth As Integer = 935
    '=============================================================================================

    Public Sub New()
        InitializeComponent()
        ' Runs right after InitializeComponent, so the panel starts with no designer defaults in
        ' its checkboxes, text boxes or pickers.
        cmdClearSelection()
    End Sub

#Region "Control Names"
    ''' <summary>
    ''' Resets only the direct children in Me.Controls, and matches each control by its exact type,
    ''' so inputs inside nested containers and subclasses of these three types are left as they are.
    ''' </summary>
    Public Sub cmdClearSelection()
        For Each ctl As Control In Me.Controls
            If ctl.GetType Is GetType(TELTANORCheckBox) Then CType(ctl, TELTANORCheckBox).Checked = False
            If ctl.GetType Is GetType(TELTANORTextBox) Then CType(ctl, TELTANORTextBox).Clear()
            If ctl.GetType Is GetType(TELTANORDateTimePicker2) Then CType(ctl, TELTANORDateTimePicker2).ClearDate()
        Next
    End Sub
    ''' <summary>
    ''' Read-only, and returns the combo's display text instead of a parsed year, so it is empty
    ''' until LoadFYCombobox has filled qcbFY.
    ''' </summary>
    Public ReadOnly Property TCFY() As String
        Get
            Return qcbFY.Text
        End Get
    End Property
    ''' <summary>
    ''' This property and the ones below expose the controls themselves, not their values, so
    ''' callers read and write Text, Value or Checked directly.
    ''' </summary>
    Public Property TCLoNumber() As TextBox
        Get
            Return Me.qtbPVLo
        End Get
        Set(ByVal value As TextBox)
            Me.qtbPVLo = value
        End Set
    End Property
    Public Property TCHiNumber() As TextBox
        Get
            Return Me.qtbPVHi
        End Get
        Set(ByVal value As TextBox)
            Me.qtbPVHi = value
        End Set
    End Property
    Public Property BatchLoNumber() As TextBox
        Get
            Return Me.qtbBatchLo
        End Get
        Set(ByVal value As textbox)
            Me.qtbBatchLo = value
        End Set
    End Property

    Public Property BatchHiNumber() As TextBox
        Get
            Return Me.qtbBatchHi
        End Get
        Set(ByVal value As textbox)
            Me.qtbBatchHi = value
        End Set
    End Property
    Public Property VendorLoNumber() As TextBox
        Get
            Return Me.qtbVendorLo
        End Get
        Set(ByVal value As textbox)
            Me.qtbVendorLo = value
        End Set
    End Property
    Public Property VendorHiNumber() As TextBox
        Get
            Return Me.qtbVendorHi
        End Get
        Set(ByVal value As textbox)
            Me.qtbVendorHi = value
        End Set
    End Property
    Public Property TCDescription() As TextBox
        Get
            Return Me.qtbDescription
        End Get
        Set(ByVal value As textbox)
            Me.qtbDescription = value
        End Set
    End Property

    Public Property InvoiceBegin() As TELTANORDateTimePicker2
        Get
            Return Me.qdpInvoiceBegin
        End Get
        Set(ByVal value As TELTANORDateTimePicker2)
            Me.qdpInvoiceBegin = value
        End Set
    End Property
    Public Property InvoiceEnd() As TELTANORDateTimePicker2
        Get
            Return Me.qdpInvoiceEnd
        End Get
        Set(ByVal value As TELTANORDateTimePicker2)
            Me.qdpInvoiceEnd = value
        End Set
    End Property
    Public Property EnteredBegin() As TELTANORDateTimePicker2
        Get
            Return Me.qdpEnteredBegin
        End Get
        Set(ByVal value As TELTANORDateTimePicker2)
            Me.qdpEnteredBegin = value
        End Set
    End Property
    Public Property EnteredEnd() As TELTANORDateTimePicker2
        Get
            Return Me.qdpEnteredEnd
        End Get
        Set(ByVal value As TELTANORDateTimePicker2)
            Me.qdpEnteredEnd = value
        End Set
    End Property

    Public Property PaidBegin() As TELTANORDateTimePicker2
        Get
            Return Me.qdpPaidBegin
        End Get
        Set(ByVal value As TELTANORDateTimePicker2)
            Me.qdpPaidBegin = value
        End Set
    End Property
    Public Property PaidEnd() As TELTANORDateTimePicker2
        Get
            Return Me.qdpPaidEnd
        End Get
        Set(ByVal value As TELTANORDateTimePicker2)
            Me.qdpPaidEnd = value
        End Set
    End Property
    Public Property Mileage() As TextBox
        Get
            Return Me.qtbMile
        End Get
        Set(ByVal value As textbox)
            Me.qtbMile = value
        End Set
    End Property
    Public Property AuditID() As TextBox
        Get
            Return Me.qtbAuditID
        End Get
        Set(ByVal value As TextBox)
            Me.qtbAuditID = value
        End Set
    End Property
    Public Property UnpaidVouchers() As TELTANORCheckBox
        Get
            Return Me.qcbUnpaidVouchers
        End Get
        Set(ByVal value As TELTANORCheckBox)
            Me.qcbUnpaidVouchers = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Shared by all six range boxes: a key that passes IsNumeric, meaning a digit, is accepted,
    ''' backspace (Chr(8)) is let through so entries can still be erased, and every other key is
    ''' swallowed. This filters only keystrokes, not text set in code.
    ''' </summary>
    Private Sub NumberKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles qtbPVHi.KeyPress, qtbPVLo.KeyPress, qtbVendorHi.KeyPress, qtbVendorLo.KeyPress, qtbBatchLo.KeyPress, qtbBatchHi.KeyPress
        If Not IsNumeric(e.KeyChar) Then
            If e.KeyChar = Chr(8) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        Else
            e.Handled = False
        End If
    End Sub
    ''' <summary>
    ''' Unpaid vouchers have no paid date, so checking the box disables both paid-date pickers and
    ''' unchecking it enables them again. The handler also runs when LoadSearchSettings sets Checked
    ''' to a different value.
    ''' </summary>
    Private Sub qcbUnpaidVouchers_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbUnpaidVouchers.CheckedChanged
        Me.qdpPaidBegin.Enabled = (Not Me.qcbUnpaidVouchers.Checked)
        Me.qdpPaidEnd.Enabled = (Not Me.qcbUnpaidVouchers.Checked)
    End Sub
    ''' <summary>
    ''' Keeps the box to a single Y or N: "y" becomes "Y", and any other content is cleared, for
    ''' example "YN" after a second keystroke. Assigning the upper-case text raises TextChanged
    ''' again, and that second pass accepts "Y" or "N" without change.
    ''' </summary>
    Private Sub qtbMile_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qtbMile.TextChanged
        If qtbMile.Text <> "Y" And qtbMile.Text <> "N" And _
           qtbMile.Text <> "y" And qtbMile.Text <> "n" Then
            qtbMile.Clear()
        Else
            qtbMile.Text = qtbMile.Text.ToUpper
        End If
    End Sub
    Private Sub ucTravelclaims_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' All date pickers start empty before the saved search is applied, so a range with no
        ' saved value shows no date instead of a default date.
        Me.qdpInvoiceBegin.ClearDate()
        Me.qdpInvoiceEnd.ClearDate()

        Me.qdpEnteredBegin.ClearDate()
        Me.qdpEnteredEnd.ClearDate()

        Me.qdpPaidBegin.ClearDate()
        Me.qdpPaidEnd.ClearDate()

        Me.qdpPaymentDueBegin.ClearDate()
        Me.qdpPaymentDueEnd.ClearDate()
        ' The payment-due range is usable only when the user's security flag is set. Otherwise
        ' both pickers are disabled and made read-only, and LoadSearchSettings keeps them empty.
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
        ' The fiscal-year list is filled before LoadSearchSettings runs.
        modGlobal.LoadFYCombobox(qcbFY, False, True, True)
        LoadSearchSettings()
    End Sub
    ''' <summary>
    ''' Mirrors SaveSearchSettings field for field. Text values are copied straight from modGlobal,
    ''' and each date string is parsed and then either assigned or, when it yields the zero date,
    ''' replaced by a cleared picker.
    ''' </summary>
    Private Sub LoadSearchSettings()

        AuditID.Text = modGlobal.SearchTCAuditID
        BatchHiNumber.Text = modGlobal.SearchTCBatchHiNumber
        BatchLoNumber.Text = modGlobal.SearchTCBatchLoNumber
        TCDescription.Text = modGlobal.SearchTCTCDescription
        TCHiNumber.Text = modGlobal.SearchTCTCHiNumber
        TCLoNumber.Text = modGlobal.SearchTCTCLoNumber


        'dtpEnteredBegin
        Dim d As Date = modGlobal.getDateFromDateString(modGlobal.SearchTCEnteredBegin)
        ' A saved date that is empty or unparsable comes back as the zero date, and a cleared
        ' picker stands for "no bound" on this side of the range.
        If modGlobal.isZeroDate(d) Then
            EnteredBegin.ClearDate()
        Else
            EnteredBegin.Value = d
        End If

        'dtpEnteredEnd
        d = modGlobal.getDateFromDateString(modGlobal.SearchTCEnteredEnd)
        If modGlobal.isZeroDate(d) Then
            EnteredEnd.ClearDate()
        Else
            EnteredEnd.Value = d
        End If

        'dtpInvoiceBegin
        d = modGlobal.getDateFromDateString(modGlobal.SearchTCInvoiceBegin)
        If modGlobal.isZeroDate(d) Then
            InvoiceBegin.ClearDate()
        Else
            InvoiceBegin.Value = d
        End If

        'dtpInvoiceEnd
        d = modGlobal.getDateFromDateString(modGlobal.SearchTCInvoiceEnd)
        If modGlobal.isZeroDate(d) Then
            InvoiceEnd.ClearDate()
        Else
            InvoiceEnd.Value = d
        End If

        'dtpPaidBegin
        d = modGlobal.getDateFromDateString(modGlobal.SearchTCPaidBegin)
        If modGlobal.isZeroDate(d) Then
            PaidBegin.ClearDate()
        Else
            PaidBegin.Value = d
        End If

        'dtpPaidEnd
        d = modGlobal.getDateFromDateString(modGlobal.SearchTCPaidEnd)
        If modGlobal.isZeroDate(d) Then
            PaidEnd.ClearDate()
        Else
            PaidEnd.Value = d
        End If

        Mileage.Text = modGlobal.SearchTCMileage


        'dtpPaymentDueBegin
        If _APDCTLUserSec.Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch Then
            d = modGlobal.getDateFromDateString(modGlobal.SearchTCPaymentDueBegin)
            If modGlobal.isZeroDate(d) Then
                PaymentDueBegin.ClearDate()
            Else
                PaymentDueBegin.Value = d
            End If

            'dtpPaymentDueEnd
            d = modGlobal.getDateFromDateString(modGlobal.SearchTCPaymentDueEnd)
            If modGlobal.isZeroDate(d) Then
                PaymentDueEnd.ClearDate()
            Else
                PaymentDueEnd.Value = d
            End If
        Else
            PaymentDueEnd.ClearDate()
            PaymentDueBegin.ClearDate()
        End If


        ' The saved value is converted through HPYesNoToBoolean, while SaveSearchSettings stores
        ' Checked.ToString, so the two must stay compatible.
        UnpaidVouchers.Checked = modGlobal.HPYesNoToBoolean(modGlobal.SearchTCUnpaidVouchers)
        VendorHiNumber.Text = modGlobal.SearchTCVendorHiNumber
        VendorLoNumber.Text = modGlobal.SearchTCVendorLoNumber
    End Sub
    ''' <summary>
    ''' Public and not called anywhere in this class, so the host must call it, for example before
    ''' closing or searching, for the next Load to restore these values. Each date is stored as
    ''' FormatTELTANORDateString of the picker's DateOnScreen.
    ''' </summary>
    Public Sub SaveSearchSettings()

        modGlobal.SearchTCAuditID = AuditID.Text
        modGlobal.SearchTCBatchHiNumber = BatchHiNumber.Text
        modGlobal.SearchTCBatchLoNumber = BatchLoNumber.Text
        modGlobal.SearchTCTCDescription = TCDescription.Text
        modGlobal.SearchTCTCHiNumber = TCHiNumber.Text
        modGlobal.SearchTCTCLoNumber = TCLoNumber.Text

        modGlobal.SearchTCEnteredBegin = modGlobal.FormatTELTANORDateString(EnteredBegin.DateOnScreen)
        modGlobal.SearchTCEnteredEnd = modGlobal.FormatTELTANORDateString(EnteredEnd.DateOnScreen)
        modGlobal.SearchTCInvoiceBegin = FormatTELTANORDateString(InvoiceBegin.DateOnScreen)
        modGlobal.SearchTCInvoiceEnd = FormatTELTANORDateString(InvoiceEnd.DateOnScreen)
        modGlobal.SearchTCMileage = Mileage.Text
        modGlobal.SearchTCPaidBegin = modGlobal.FormatTELTANORDateString(PaidBegin.DateOnScreen)
        modGlobal.SearchTCPaidEnd = modGlobal.FormatTELTANORDateString(PaidEnd.DateOnScreen)
        ' Payment-due dates are saved whatever the security flag, but LoadSearchSettings ignores
        ' them when the flag is off.
        modGlobal.SearchTCPaymentDueBegin = modGlobal.FormatTELTANORDateString(PaymentDueBegin.DateOnScreen)
        modGlobal.SearchTCPaymentDueEnd = modGlobal.FormatTELTANORDateString(PaymentDueEnd.DateOnScreen)
        modGlobal.SearchTCUnpaidVouchers = UnpaidVouchers.Checked.ToString
        modGlobal.SearchTCVendorHiNumber = VendorHiNumber.Text
        modGlobal.SearchTCVendorLoNumber = VendorLoNumber.Text

    End Sub
    Public Property PaymentDueBegin() As TELTANORDateTimePicker2
        Get
            Return qdpPaymentDueBegin
        End Get
        Set(ByVal value As TELTANORDateTimePicker2)
            qdpPaymentDueBegin = value
        End Set
    End Property
    Public Property PaymentDueEnd() As TELTANORDateTimePicker2
        Get
            Return qdpPaymentDueEnd
        End Get
        Set(ByVal value As TELTANORDateTimePicker2)
            qdpPaymentDueEnd = value
        End Set
    End Property

    ''' <summary>
    ''' Checks a non-empty due date against the login's software date range,
    ''' GlobalLoginSoftwareDateFrom to GlobalLoginSoftwareDateTo. An out-of-range date only brings
    ''' up a warning: e.Cancel is not set, so the date stays and focus can leave.
    ''' </summary>
    Private Sub qdpPaymentDueBegin_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpPaymentDueBegin.Validating
        Dim sLoginFrom As Date = GlobalServerCalls.GlobalLoginSoftwareDateFrom
        Dim sLoginTo As Date = GlobalServerCalls.GlobalLoginSoftwareDateTo
        If Not isZeroDate(qdpPaymentDueBegin.DateOnScreen) Then
            If qdpPaymentDueBegin.DateOnScreen < sLoginFrom Or qdpPaymentDueBegin.DateOnScreen > sLoginTo Then
                MsgBox("Please enter a date within the fiscal year: " & FormatTELTANORDateString(sLoginFrom) & " - " & _
                FormatTELTANORDateString(sLoginTo), MsgBoxStyle.Exclamation, "Validate Due Date")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same range check as the begin picker, applied to the end of the due-date range, and it also
    ''' warns without cancelling.
    ''' </summary>
    Private Sub qdpPaymentDueEnd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpPaymentDueEnd.Validating
        Dim sLoginFrom As Date = GlobalServerCalls.GlobalLoginSoftwareDateFrom
        Dim sLoginTo As Date = GlobalServerCalls.GlobalLoginSoftwareDateTo
        If Not isZeroDate(qdpPaymentDueEnd.DateOnScreen) Then
            If qdpPaymentDueEnd.DateOnScreen < sLoginFrom Or qdpPaymentDueEnd.DateOnScreen > sLoginTo Then
                MsgBox("Please enter a date within the fiscal year: " & FormatTELTANORDateString(sLoginFrom) & " - " & _
                FormatTELTANORDateString(sLoginTo), MsgBoxStyle.Exclamation, "Validate Due Date")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Raised with the extra width and height the panel needs to reach MinWidth or MinHeight. The
    ''' host is expected to grow its layout by those amounts.
    ''' </summary>
    Public Event AccomodateMe(ByVal widen As Integer, ByVal heighten As Integer)
    ''' <summary>
    ''' Adds the shared TELTANORTextBox key-up handlers when the panel is placed in a parent and
    ''' removes them when it is detached, so they are attached only while hosted. Any exception from
    ''' either call is swallowed.
    ''' </summary>
    Private Sub ucTravelclaims_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        Try
            If Not Me.Parent Is Nothing Then
                AddHandlersForTELTANORTextBoxKeyup(Me)
            Else
                RemoveHandlersForTELTANORTextBoxKeyup(Me)
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Each label shows only while its dimension is below the minimum, and acts as a clickable
    ''' prompt to enlarge the panel.
    ''' </summary>
    Private Sub uc_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        qlSize1.Visible = (Me.Height < MinHeight)
        qlSize2.Visible = (Me.Width < MinWidth)
    End Sub
    Private Sub qlSize1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qlSize1.Click
        ' Asks for the height shortfall only. For example, at Height 150 the event carries widen 0
        ' and heighten 193 - 150 = 43.
        RaiseEvent AccomodateMe(0, MinHeight - Me.Height)
    End Sub
    Private Sub qlSize2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qlSize2.Click
        ' Asks for the width shortfall only. For example, at Width 900 the event carries widen 935
        ' - 900 = 35 and heighten 0.
        RaiseEvent AccomodateMe(MinWidth - Me.Width, 0)
    End Sub
End Class
