' Builds a search-criteria panel for liabilities, with numeric low/high ranges, a description, an
' audit ID, paired date ranges, a fiscal-year combo and an unpaid-vouchers checkbox. The host
' reads and replaces the inner controls through the public properties. On Load the control resets
' the pickers, gates the payment-due range on a user security flag, fills the fiscal-year combo
' and adjusts the audit ID layout. It then restores the last criteria from the shared SearchLB
' values, which SaveSearchSettings writes back when the host calls it. When the control is smaller
' than its minimum, it shows labels that ask the host to resize it through AccomodateMe.
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Public Class ucLiabilites


#Region "Class Attributes"

    ''' <summary>
    ''' InitializeComponent must run first, because cmdClearSelection walks Me.Controls, and that
    ''' collection is empty until the designer code has created the children.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        cmdClearSelection()
    End Sub

    ''' <summary>
    ''' Resets only the direct children of this control, so anything nested inside a panel or group
    ''' box keeps its value.
    ''' </summary>
    Public Sub cmdClearSelection()
        For Each x As Control In Me.Controls
            ' The checks compare exact runtime types, so a class derived from one of these
            ' controls is skipped rather than cleared.
            If x.GetType Is GetType(TELTANORCheckBox) Then CType(x, CheckBox).Checked = False
            If x.GetType Is GetType(TELTANORTextBox) Then CType(x, TextBox).Clear()
            If x.GetType Is GetType(TELTANORDateTimePicker2) Then CType(x, TELTANORDateTimePicker2).ClearDate()
        Next
    End Sub

    ''' <summary>
    ''' Returns the combo's displayed text as typed or selected, not a parsed year, so callers get
    ''' an empty string when nothing is chosen.
    ''' </summary>
    Public ReadOnly Property CurrFY() As String
        Get
            Return qcbFY.Text
        End Get
    End Property

    ''' <summary>
    ''' These properties expose the controls themselves. The setter casts to TELTANORTextBox, so
    ''' assigning a plain TextBox fails.
    ''' </summary>
    Public Property LBLoNumber() As TextBox
        Get
            Return qtbPVLo
        End Get
        Set(ByVal value As TextBox)
            qtbPVLo = CType(value, TELTANORTextBox)
        End Set
    End Property

    Public Property LBHiNumber() As TextBox
        Get
            Return qtbPVHi
        End Get
        Set(ByVal value As TextBox)
            qtbPVHi = CType(value, TELTANORTextBox)
        End Set
    End Property

    Public Property BatchLoNumber() As TextBox
        Get
            Return qtbBatchLo
        End Get
        Set(ByVal value As TextBox)
            qtbBatchLo = CType(value, TELTANORTextBox)
        End Set
    End Property

    Public Property BatchHiNumber() As TextBox
        Get
            Return qtbBatchHi
        End Get
        Set(ByVal value As TextBox)
            qtbBatchHi = CType(value, TELTANORTextBox)
        End Set
    End Property

    Public Property VendorLoNumber() As TextBox
        Get
            Return qtbVendorLo
        End Get
        Set(ByVal value As TextBox)
            qtbVendorLo = CType(value, TELTANORTextBox)
        End Set
    End Property

    Public Property VendorHiNumber() As TextBox
        Get
            Return qtbVendorHi
        End Get
        Set(ByVal value As TextBox)
            qtbVendorHi = CType(value, TELTANORTextBox)
        End Set
    End Property

    Public Property LBDescription() As TextBox
        Get
            Return qtbDescription
        End Get
        Set(ByVal value As TextBox)
            qtbDescription = CType(value, TELTANORTextBox)
        End Set
    End Property

    Public Property InvoiceBegin() As TELTANORDateTimePicker2
        Get
            Return qdpInvoiceBegin
        End Get
        Set(ByVal value As TELTANORDateTimePicker2)
            qdpInvoiceBegin = value
        End Set
    End Property


    Public Property InvoiceEnd() As TELTANORDateTimePicker2
        Get
            Return qdpInvoiceEnd
        End Get
        Set(ByVal value As TELTANORDateTimePicker2)
            qdpInvoiceEnd = value
        End Set
    End Property


    Public Property EnteredBegin() As TELTANORDateTimePicker2
        Get
            Return qdpEnteredBegin
        End Get
        Set(ByVal value As TELTANORDateTimePicker2)
            qdpEnteredBegin = value
        End Set
    End Property


    Public Property EnteredEnd() As TELTANORDateTimePicker2
        Get
            Return qdpEnteredEnd
        End Get
        Set(ByVal value As TELTANORDateTimePicker2)
            qdpEnteredEnd = value
        End Set
    End Property


    Public Property PaidBegin() As TELTANORDateTimePicker2
        Get
            Return qdpPaidBegin
        End Get
        Set(ByVal value As TELTANORDateTimePicker2)
            qdpPaidBegin = value
        End Set
    End Property


    Public Property PaidEnd() As TELTANORDateTimePicker2
        Get
            Return qdpPaidEnd
        End Get
        Set(ByVal value As TELTANORDateTimePicker2)
            qdpPaidEnd = value
        End Set
    End Property

    Public Property AuditID() As TextBox
        Get
            Return qtbAuditID
        End Get
        Set(ByVal value As TextBox)
            qtbAuditID = CType(value, TELTANORTextBox)
        End Set
    End Property

    Public Property UnpaidVouchers() As TELTANORCheckBox
        Get
            Return qcbUnpaidVouchers
        End Get
        Set(ByVal value As TELTANORCheckBox)
            qcbUnpaidVouchers = value
        End Set
    End Property 'UnpaidVouchers

    ''' <summary>
    ''' Order matters here: the pickers are cleared and the payment-due enablement is set first, and
    ''' then LoadSearchSettings overwrites them with saved values. The clears therefore act only as
    ''' defaults for fields whose saved string yields a zero date.
    ''' </summary>
    Private Sub ucLiabilites_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.qdpInvoiceBegin.ClearDate()
        Me.qdpInvoiceEnd.ClearDate()
        Me.qdpEnteredBegin.ClearDate()
        Me.qdpEnteredEnd.ClearDate()
        Me.qdpPaidBegin.ClearDate()
        Me.qdpPaidEnd.ClearDate()
        Me.qdpPaymentDueBegin.ClearDate()
        Me.qdpPaymentDueEnd.ClearDate()
        ' This same flag is checked again in LoadSearchSettings, so the payment-due range stays
        ' both disabled and empty for users without it.
        If _APDCTLUserSec.Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch = True Then
            Me.qdpPaymentDueBegin.Enabled = True
            Me.qdpPaymentDueBegin.Editable = True
            Me.qdpPaymentDueEnd.Enabled = True
            Me.qdpPaymentDueEnd.Editable = True
        Else
            Me.qdpPaymentDueBegin.Enabled = False
            Me.qdpPaymentDueBegin.Editable = False
            Me.qdpPaymentDueEnd.Enabled = False
            Me.qdpPaymentDueEnd.Editable = False
        End If
        LoadFYCombobox(Me.qcbFY, False, True, True)
        ' The audit ID label is pushed right only when the combo's right edge would overlap it.
        ' For example, a combo at Left 100 with Width 150 ends at 250, so a label at 220 moves to
        ' 250 and the text box follows at 250 plus the label width.
        If Me.qcbFY.Left + Me.qcbFY.Width > Me.qlAuditID.Left Then
            Me.qlAuditID.Left = Me.qcbFY.Left + Me.qcbFY.Width
        End If
        Me.qtbAuditID.Left = Me.qlAuditID.Left + Me.qlAuditID.Width
        LoadSearchSettings()

    End Sub

    ''' <summary>
    ''' Each saved date string is converted with getDateFromDateString. A result that isZeroDate
    ''' accepts clears the picker instead of assigning a placeholder date, so empty saved values
    ''' leave the field blank.
    ''' </summary>
    Private Sub LoadSearchSettings()
        Me.AuditID.Text = SearchLBAuditID
        Me.BatchHiNumber.Text = SearchLBBatchHiNumber
        Me.BatchLoNumber.Text = SearchLBBatchLoNumber
        Me.LBDescription.Text = SearchLBLBDescription
        Me.LBHiNumber.Text = SearchLBLBHiNumber
        Me.LBLoNumber.Text = SearchLBLBLoNumber
        Dim dtTemp As Date = getDateFromDateString(SearchLBEnteredBegin)
        If isZeroDate(dtTemp) Then Me.EnteredBegin.ClearDate() Else Me.EnteredBegin.Value = dtTemp
        dtTemp = getDateFromDateString(SearchLBEnteredEnd)
        If isZeroDate(dtTemp) Then Me.EnteredEnd.ClearDate() Else Me.EnteredEnd.Value = dtTemp
        dtTemp = getDateFromDateString(SearchLBInvoiceBegin)
        If isZeroDate(dtTemp) Then Me.InvoiceBegin.ClearDate() Else Me.InvoiceBegin.Value = dtTemp
        dtTemp = getDateFromDateString(SearchLBInvoiceEnd)
        If isZeroDate(dtTemp) Then Me.InvoiceEnd.ClearDate() Else Me.InvoiceEnd.Value = dtTemp
        dtTemp = getDateFromDateString(SearchLBPaidBegin)
        If isZeroDate(dtTemp) Then Me.PaidBegin.ClearDate() Else Me.PaidBegin.Value = dtTemp
        dtTemp = getDateFromDateString(SearchLBPaidEnd)
        If isZeroDate(dtTemp) Then Me.PaidEnd.ClearDate() Else Me.PaidEnd.Value = dtTemp

        ' Without the flag, any saved payment-due values are ignored and both pickers are cleared,
        ' which matches the disabled state set in Load.
        If _APDCTLUserSec.Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch = True Then
            dtTemp = getDateFromDateString(SearchLBPaymentDueBegin)
            If isZeroDate(dtTemp) Then Me.PaymentDueBegin.ClearDate() Else Me.PaymentDueBegin.Value = dtTemp
            dtTemp = getDateFromDateString(SearchLBPaymentDueEnd)
            If isZeroDate(dtTemp) Then Me.PaymentDueEnd.ClearDate() Else Me.PaymentDueEnd.Value = dtTemp
        Else
            Me.PaymentDueEnd.ClearDate()
            Me.PaymentDueBegin.ClearDate()
        End If
        ' Assigning Checked raises CheckedChanged when the value changes, which enables or
        ' disables the paid-date pickers to match the restored state.
        Me.UnpaidVouchers.Checked = HPYesNoToBoolean(SearchLBUnpaidVouchers)
        Me.VendorHiNumber.Text = SearchLBVendorHiNumber
        Me.VendorLoNumber.Text = SearchLBVendorLoNumber

    End Sub

    ''' <summary>
    ''' The host must call this itself, because nothing in this control calls it. It writes every
    ''' field, including the payment-due dates even while those pickers are disabled, and it stores
    ''' the checkbox as Boolean.ToString text.
    ''' </summary>
    Public Sub SaveSearchSettings()
        SearchLBAuditID = Me.AuditID.Text
        SearchLBBatchHiNumber = Me.BatchHiNumber.Text
        SearchLBBatchLoNumber = Me.BatchLoNumber.Text
        SearchLBLBDescription = Me.LBDescription.Text()
        SearchLBLBHiNumber = Me.LBHiNumber.Text
        SearchLBLBLoNumber = Me.LBLoNumber.Text
        SearchLBEnteredBegin = FormatTELTANORDateString(Me.EnteredBegin.DateOnScreen)
        SearchLBEnteredEnd = FormatTELTANORDateString(Me.EnteredEnd.DateOnScreen)
        SearchLBInvoiceBegin = FormatTELTANORDateString(Me.InvoiceBegin.DateOnScreen)
        SearchLBInvoiceEnd = FormatTELTANORDateString(Me.InvoiceEnd.DateOnScreen)
        SearchLBPaidBegin = FormatTELTANORDateString(Me.PaidBegin.DateOnScreen)
        SearchLBPaidEnd = FormatTELTANORDateString(Me.PaidEnd.DateOnScreen)
        SearchLBPaymentDueBegin = FormatTELTANORDateString(Me.PaymentDueBegin.DateOnScreen)
        SearchLBPaymentDueEnd = FormatTELTANORDateString(Me.PaymentDueEnd.DateOnScreen)
        SearchLBUnpaidVouchers = Me.UnpaidVouchers.Checked.ToString
        SearchLBVendorHiNumber = Me.VendorHiNumber.Text
        SearchLBVendorLoNumber = Me.VendorLoNumber.Text

    End Sub

    ''' <summary>
    ''' Lets digits and backspace (Chr(8)) through on the six number-range boxes and swallows every
    ''' other keystroke by setting Handled.
    ''' </summary>
    Private Sub NumberKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles qtbVendorLo.KeyPress, qtbVendorHi.KeyPress, qtbPVLo.KeyPress, qtbPVHi.KeyPress, qtbBatchLo.KeyPress, qtbBatchHi.KeyPress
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

#End Region

    ''' <summary>
    ''' Checking unpaid only disables the paid-date range; any dates already entered stay in the
    ''' pickers and are still saved.
    ''' </summary>
    Private Sub qcbUnpaidVouchers_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbUnpaidVouchers.CheckedChanged
        Me.qdpPaidBegin.Enabled = Not Me.qcbUnpaidVouchers.Checked
        Me.qdpPaidEnd.Enabled = Not Me.qcbUnpaidVouchers.Checked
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
    ''' The fiscal year runs from July 1 of the year before UserYear to June 30 of UserYear, so a
    ''' UserYear of 2024 gives 07/01/2023 to 06/30/2024. Out-of-range or unparseable entries only
    ''' show a message, because e.Cancel is never set and focus still leaves. A blank value or the
    ''' bare mask "__/__/____" passes with no message.
    ''' </summary>
    Private Sub qdpPaymentDueBegin_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpPaymentDueBegin.Validating
        Dim pdFYB As Date = CDate("07/01/" & Val(TELTANORClass.UserYear) - 1)
        Dim pdFYE As Date = CDate("06/30/" & TELTANORClass.UserYear)
        If IsDate(Me.qdpPaymentDueBegin.ValueOnScreen) Then
            If CDate(Me.qdpPaymentDueBegin.ValueOnScreen) < pdFYB Or CDate(Me.qdpPaymentDueBegin.ValueOnScreen) > pdFYE Then
                MsgBox("Please enter a date within the fiscal year: " & Format(pdFYB, "MM/dd/yyyy") & " - " & Format(pdFYE, "MM/dd/yyyy"), MsgBoxStyle.Exclamation, "Validate Due Date")
                Return
            End If
        Else
            If Trim(Me.qdpPaymentDueBegin.ValueOnScreen) <> "" AndAlso Me.qdpPaymentDueBegin.ValueOnScreen <> "__/__/____" Then
                MsgBox("Please enter a date within the fiscal year: " & Format(pdFYB, "MM/dd/yyyy") & " - " & Format(pdFYE, "MM/dd/yyyy"), MsgBoxStyle.Exclamation, "Validate Due Date")
            End If
        End If
    End Sub 'qdpPaymentDueBegin_Validating

    ''' <summary>
    ''' Applies the same fiscal-year warning as the begin picker, computed independently. No check
    ''' compares the end date against the begin date.
    ''' </summary>
    Private Sub qdpPaymentDueEnd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpPaymentDueEnd.Validating
        Dim pdFYB As Date = CDate("07/01/" & Val(TELTANORClass.UserYear) - 1)
        Dim pdFYE As Date = CDate("06/30/" & TELTANORClass.UserYear)
        If IsDate(Me.qdpPaymentDueEnd.ValueOnScreen) Then
            If CDate(Me.qdpPaymentDueEnd.ValueOnScreen) < pdFYB Or CDate(Me.qdpPaymentDueEnd.ValueOnScreen) > pdFYE Then
                MsgBox("Please enter a date within the fiscal year: " & Format(pdFYB, "MM/dd/yyyy") & " - " & Format(pdFYE, "MM/dd/yyyy"), MsgBoxStyle.Exclamation, "Validate Due Date")
                Return
            End If
        Else
            If Trim(Me.qdpPaymentDueEnd.ValueOnScreen) <> "" AndAlso Me.qdpPaymentDueEnd.ValueOnScreen <> "__/__/____" Then
                MsgBox("Please enter a date within the fiscal year: " & Format(pdFYB, "MM/dd/yyyy") & " - " & Format(pdFYE, "MM/dd/yyyy"), MsgBoxStyle.Exclamation, "Validate Due Date")
            End If
        End If
    End Sub 'qdpPaymentDueEnd_Validating

#Region "size handling"

    ''' <summary>
    ''' These are the smallest height and width at which the criteria fit. Below either one,
    ''' uc_SizeChanged shows the matching resize label.
    ''' </summary>
    Public ReadOnly MinHeight As Integer = 193
    Public ReadOnly MinWidth As Integer = 935

    ''' <summary>
    ''' Carries the extra width and height the host should add, in pixels; at most one of the two is
    ''' non-zero per raise.
    ''' </summary>
    Public Event AccomodateMe(ByVal widen As Integer, ByVal heighten As Integer)
    ''' <summary>
    ''' Attaches the shared TELTANORTextBox key-up handlers when the control is placed in a parent
    ''' and removes them when it is detached. Any exception from either call is swallowed.
    ''' </summary>
    Private Sub ucLiabilites_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        Try
            If Me.Parent Is Nothing Then
                RemoveHandlersForTELTANORTextBoxKeyup(Me)
            Else
                AddHandlersForTELTANORTextBoxKeyup(Me)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each label toggles on its own, so both can be visible when the control is too short and too
    ''' narrow at once.
    ''' </summary>
    Private Sub uc_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        qlSize1.Visible = Me.Height < MinHeight
        qlSize2.Visible = Me.Width < MinWidth
    End Sub

    Private Sub qlSize1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qlSize1.Click
        ' For example, a height of 150 raises AccomodateMe(0, 43), which asks the host to grow the
        ' control by exactly the shortfall.
        RaiseEvent AccomodateMe(0, MinHeight - Me.Height)
    End Sub

    Private Sub qlSize2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles qlSize2.Click
        ' For example, a width of 900 raises AccomodateMe(35, 0), leaving the height unchanged.
        RaiseEvent AccomodateMe(MinWidth - Me.Width, 0)
    End Sub

#End Region

End Class
