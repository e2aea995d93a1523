''' <summary>
''' A search-criteria panel for credit memos. It offers numeric range boxes, date-range pickers, an
''' unpaid-only check box and a fiscal-year combo. On load it clears the date pickers and enables
''' the payment-due pair only when the user security flag allows it. It then fills the fiscal-year
''' combo, adjusts the audit ID layout and restores the last search from the SearchCM values;
''' SaveSearchSettings writes those values back. The properties hand callers the controls themselves
''' rather than their values. When the panel is smaller than its minimum size, size labels appear,
''' and clicking one raises AccomodateMe with the missing pixels.
''' </summary>
Public Class ucCreditmemos

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Must run after InitializeComponent, because it walks the designer-created Controls
        ' collection.
        cmdClearSelection()
    End Sub

    ''' <summary>
    ''' Walks only the direct children in Controls, so controls inside a nested container are not
    ''' reached. Each match uses an exact GetType comparison, so a subclass of these types is left
    ''' untouched. Controls of any other type, such as the fiscal-year combo, keep their values.
    ''' </summary>
    Public Sub cmdClearSelection()
        Dim ctl As Windows.Forms.Control
        For Each ctl In Controls
            If ctl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORCheckBox) Then
                CType(ctl, TELTANORSystem.GUI.Controls.TELTANORCheckBox).Checked = False
            End If
            If ctl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORTextBox) Then
                CType(ctl, TELTANORSystem.GUI.Controls.TELTANORTextBox).Clear()
            End If
            If ctl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2) Then
                CType(ctl, TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2).ClearDate()
            End If
        Next
    End Sub

#Region " Read - Only Properties "
    Public ReadOnly Property CurrFY() As String
        Get
            ' Returns the displayed text as is, not a parsed year.
            Return qcbFY.Text
        End Get
    End Property
#End Region

#Region " Read/Write Properties "

    ''' <summary>
    ''' The setter replaces only the field. The new control is not added to Controls, and WithEvents
    ''' moves the Handles bindings to it. A TextBox that is not a TELTANORTextBox fails the implicit
    ''' cast.
    ''' </summary>
    Public Property CMLoNumber() As Windows.Forms.TextBox
        Get
            Return qtbPVLo
        End Get
        Set(ByVal value As Windows.Forms.TextBox)
            qtbPVLo = value
        End Set
    End Property

    Public Property CMHiNumber() As Windows.Forms.TextBox
        Get
            Return qtbPVHi
        End Get
        Set(ByVal value As Windows.Forms.TextBox)
            qtbPVHi = value
        End Set
    End Property

    Public Property BatchLoNumber() As Windows.Forms.TextBox
        Get
            Return qtbBatchLo
        End Get
        Set(ByVal value As Windows.Forms.TextBox)
            qtbBatchLo = value
        End Set
    End Property

    Public Property BatchHiNumber() As Windows.Forms.TextBox
        Get
            Return qtbBatchHi
        End Get
        Set(ByVal value As Windows.Forms.TextBox)
            qtbBatchHi = value
        End Set
    End Property

    Public Property VendorLoNumber() As Windows.Forms.TextBox
        Get
            Return qtbVendorLo
        End Get
        Set(ByVal value As Windows.Forms.TextBox)
            qtbVendorLo = value
        End Set
    End Property

    Public Property VendorHiNumber() As Windows.Forms.TextBox
        Get
            Return qtbVendorHi
        End Get
        Set(ByVal value As Windows.Forms.TextBox)
            qtbVendorHi = value
        End Set
    End Property

    Public Property CMDescription() As Windows.Forms.TextBox
        Get
            Return qtbDescription
        End Get
        Set(ByVal value As Windows.Forms.TextBox)
            qtbDescription = value
        End Set
    End Property

    ''' <summary>
    ''' The date properties return the picker controls, so callers use Value, DateOnScreen and
    ''' ClearDate directly. LoadSearchSettings and SaveSearchSettings go through these properties
    ''' rather than the fields.
    ''' </summary>
    Public Property InvoiceBegin() As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Get
            Return Me.qdpInvoiceBegin
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
            Me.qdpInvoiceBegin = value
        End Set
    End Property

    Public Property InvoiceEnd() As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Get
            Return Me.qdpInvoiceEnd
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
            Me.qdpInvoiceEnd = value
        End Set
    End Property

    Public Property EnteredBegin() As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Get
            Return Me.qdpEnteredBegin
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
            Me.qdpEnteredBegin = value
        End Set
    End Property

    Public Property EnteredEnd() As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Get
            Return Me.qdpEnteredEnd
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
            Me.qdpEnteredEnd = value
        End Set
    End Property

    Public Property PaidBegin() As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Get
            Return Me.qdpPaidBegin
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
            Me.qdpPaidBegin = value
        End Set
    End Property

    Public Property PaidEnd() As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Get
            Return Me.qdpPaidEnd
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
            Me.qdpPaidEnd = value
        End Set
    End Property

    Public Property AuditID() As Windows.Forms.TextBox
        Get
            Return qtbAuditID
        End Get
        Set(ByVal value As Windows.Forms.TextBox)
            qtbAuditID = value
        End Set
    End Property

    ''' <summary>
    ''' Setting Checked on the returned box raises CheckedChanged, which enables or disables the
    ''' paid-date pickers.
    ''' </summary>
    Public Property UnpaidVouchers() As TELTANORSystem.GUI.Controls.TELTANORCheckBox
        Get
            Return Me.qcbUnpaidVouchers
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORCheckBox)
            Me.qcbUnpaidVouchers = value
        End Set
    End Property
#End Region

    Private Sub qcbUnpaidVouchers_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbUnpaidVouchers.CheckedChanged
        ' The paid range is disabled while the box is checked and re-enabled when it is cleared.
        ' Disabling does not clear the pickers, so their dates remain and SaveSearchSettings still
        ' stores them.
        qdpPaidBegin.Enabled = Not (qcbUnpaidVouchers.Checked)
        qdpPaidEnd.Enabled = Not (qcbUnpaidVouchers.Checked)
    End Sub

    ''' <summary>
    ''' Shared by the six range boxes only, so audit ID and description accept any text. A key
    ''' passes when IsNumeric accepts the character or it is Backspace; for example, "7" is typed,
    ''' while "A" is swallowed by setting Handled.
    ''' </summary>
    Private Sub NumberKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles qtbBatchHi.KeyPress, qtbBatchLo.KeyPress, qtbVendorHi.KeyPress, qtbVendorLo.KeyPress, qtbPVLo.KeyPress, qtbPVHi.KeyPress
        If Not IsNumeric(e.KeyChar) Then
            If e.KeyChar = ControlChars.Back Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        Else
            e.Handled = False
        End If
    End Sub

    ''' <summary>
    ''' Order matters: the pickers are cleared and gated first, and LoadSearchSettings runs last so
    ''' that restored values overwrite the cleared state.
    ''' </summary>
    Private Sub ucCreditmemos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.qdpInvoiceBegin.ClearDate()
        Me.qdpInvoiceEnd.ClearDate()
        Me.qdpEnteredBegin.ClearDate()
        Me.qdpEnteredEnd.ClearDate()
        Me.qdpPaidBegin.ClearDate()
        Me.qdpPaidEnd.ClearDate()

        Me.qdpPaymentDueBegin.ClearDate()
        Me.qdpPaymentDueEnd.ClearDate()

        ' Both Enabled and Editable are set, so the payment-due pair is fully usable or fully
        ' locked according to the flag.
        If _APDCTLUserSec.Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch Then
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
        ' Loading the combo may widen it. If its right edge passes the audit label, the label
        ' moves to that edge. For example, with Left 100 and Width 150 the edge is 250, so a label
        ' at 230 moves to 250.
        If Me.qcbFY.Left + Me.qcbFY.Width > Me.qlAuditID.Left Then
            Me.qlAuditID.Left = Me.qcbFY.Left + Me.qcbFY.Width
        End If
        ' The audit text box always sits flush against the label's right edge, whether or not the
        ' label moved.
        Me.qtbAuditID.Left = Me.qlAuditID.Left + Me.qlAuditID.Width
        LoadSearchSettings()

    End Sub

#Region " Search Settings "

    ''' <summary>
    ''' Copies the stored SearchCM strings into the controls through the public properties. Text
    ''' values go in unchanged, while dates pass through getDateFromDateString.
    ''' </summary>
    Private Sub LoadSearchSettings()

        Dim dtTempDateHolder As Date
        Me.AuditID.Text = SearchCMAuditID
        Me.BatchHiNumber.Text = SearchCMBatchHiNumber
        Me.BatchLoNumber.Text = SearchCMBatchLoNumber
        Me.CMDescription.Text = SearchCMCMDescription
        Me.CMHiNumber.Text = SearchCMCMHiNumber
        Me.CMLoNumber.Text = SearchCMCMLoNumber

        dtTempDateHolder = getDateFromDateString(SearchCMEnteredBegin)
        ' When the converted value is what isZeroDate reports as zero, the picker is cleared
        ' instead of showing that date. The same pattern repeats for every date pair below.
        If isZeroDate(dtTempDateHolder) Then
            Me.EnteredBegin.ClearDate()
        Else
            Me.EnteredBegin.Value = dtTempDateHolder
        End If

        dtTempDateHolder = getDateFromDateString(SearchCMEnteredEnd)
        If isZeroDate(dtTempDateHolder) Then
            Me.EnteredEnd.ClearDate()
        Else
            Me.EnteredEnd.Value = dtTempDateHolder
        End If

        dtTempDateHolder = getDateFromDateString(SearchCMInvoiceBegin)
        If isZeroDate(dtTempDateHolder) Then
            Me.InvoiceBegin.ClearDate()
        Else
            Me.InvoiceBegin.Value = dtTempDateHolder
        End If

        dtTempDateHolder = getDateFromDateString(SearchCMInvoiceEnd)
        If isZeroDate(dtTempDateHolder) Then
            Me.InvoiceEnd.ClearDate()
        Else
            Me.InvoiceEnd.Value = dtTempDateHolder
        End If

        dtTempDateHolder = getDateFromDateString(SearchCMPaidBegin)
        If isZeroDate(dtTempDateHolder) Then
            Me.PaidBegin.ClearDate()
        Else
            Me.PaidBegin.Value = dtTempDateHolder
        End If

        dtTempDateHolder = getDateFromDateString(SearchCMPaidEnd)
        If isZeroDate(dtTempDateHolder) Then
            Me.PaidEnd.ClearDate()
        Else
            Me.PaidEnd.Value = dtTempDateHolder
        End If

        ' Saved payment-due dates are restored only when the flag permits editing. Otherwise both
        ' pickers are blanked even if a saved value exists.
        If _APDCTLUserSec.Allow_a_Non_Zero_Batch_to_be_the_Revolving_Batch Then
            dtTempDateHolder = getDateFromDateString(SearchCMPaymentDueBegin)
            If isZeroDate(dtTempDateHolder) Then
                Me.PaymentDueBegin.ClearDate()
            Else
                Me.PaymentDueBegin.Value = dtTempDateHolder
            End If

            dtTempDateHolder = getDateFromDateString(SearchCMPaymentDueEnd)
            If isZeroDate(dtTempDateHolder) Then
                Me.PaymentDueEnd.ClearDate()
            Else
                Me.PaymentDueEnd.Value = dtTempDateHolder
            End If
        Else 'blank out due dates if non-editable      
            Me.PaymentDueEnd.ClearDate()
            Me.PaymentDueBegin.ClearDate()
        End If

        ' This runs after the paid dates are restored. If the restored value checks the box,
        ' CheckedChanged then disables the paid pickers while keeping their restored dates.
        Me.UnpaidVouchers.Checked = HPYesNoToBoolean(SearchCMUnpaidVouchers)
        Me.VendorHiNumber.Text = SearchCMVendorHiNumber
        Me.VendorLoNumber.Text = SearchCMVendorLoNumber

    End Sub

    ''' <summary>
    ''' The reverse of LoadSearchSettings: it writes each control's current value to its SearchCM
    ''' value. Dates come from DateOnScreen through FormatTELTANORDateString. Payment-due dates are
    ''' saved whatever the permission flag says, but LoadSearchSettings ignores them when the flag
    ''' is off.
    ''' </summary>
    Sub SaveSearchSettings()
        SearchCMAuditID = Me.AuditID.Text
        SearchCMBatchHiNumber = Me.BatchHiNumber.Text
        SearchCMBatchLoNumber = Me.BatchLoNumber.Text
        SearchCMCMDescription = Me.CMDescription.Text
        SearchCMCMHiNumber = Me.CMHiNumber.Text
        SearchCMCMLoNumber = Me.CMLoNumber.Text
        SearchCMEnteredBegin = FormatTELTANORDateString(Me.EnteredBegin.DateOnScreen)
        SearchCMEnteredEnd = FormatTELTANORDateString(Me.EnteredEnd.DateOnScreen)
        SearchCMInvoiceBegin = FormatTELTANORDateString(Me.InvoiceBegin.DateOnScreen)
        SearchCMInvoiceEnd = FormatTELTANORDateString(Me.InvoiceEnd.DateOnScreen)
        SearchCMPaidBegin = FormatTELTANORDateString(Me.PaidBegin.DateOnScreen)
        SearchCMPaidEnd = FormatTELTANORDateString(Me.PaidEnd.DateOnScreen)
        SearchCMPaymentDueBegin = FormatTELTANORDateString(Me.PaymentDueBegin.DateOnScreen)
        SearchCMPaymentDueEnd = FormatTELTANORDateString(Me.PaymentDueEnd.DateOnScreen)
        ' Boolean.ToString yields "True" or "False"; LoadSearchSettings reads this value back
        ' through HPYesNoToBoolean.
        SearchCMUnpaidVouchers = Me.UnpaidVouchers.Checked.ToString
        SearchCMVendorHiNumber = Me.VendorHiNumber.Text
        SearchCMVendorLoNumber = Me.VendorLoNumber.Text
    End Sub
#End Region


    Public Property PaymentDueBegin() As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Get
            Return Me.qdpPaymentDueBegin
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
            Me.qdpPaymentDueBegin = value
        End Set
    End Property

    Public Property PaymentDueEnd() As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
        Get
            Return Me.qdpPaymentDueEnd
        End Get
        Set(ByVal value As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
            Me.qdpPaymentDueEnd = value
        End Set
    End Property


    Private Sub qdpPaymentDueBegin_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpPaymentDueBegin.Validating
        ' The fiscal year runs from July 1 of the year before UserYear to June 30 of UserYear. For
        ' a UserYear of N, the range is 07/01/(N-1) to 06/30/N. Each string is converted to Date
        ' implicitly, so the conversion follows the current culture's date parsing.
        Dim dtFYStart As Date = ("07/01/" & Val(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear) - 1)
        Dim dtFYEnd As Date = ("06/30/" & TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear)

        ' The handler only warns with a message box: e.Cancel is never set, so focus still leaves
        ' the picker and the out-of-range date stays.
        If IsDate(Me.qdpPaymentDueBegin.ValueOnScreen) Then
            If CDate(Me.qdpPaymentDueBegin.ValueOnScreen) < dtFYStart Or CDate(Me.qdpPaymentDueBegin.ValueOnScreen) > dtFYEnd Then
                MsgBox("Please enter a date within the fiscal year: " & Format(dtFYStart, "MM/dd/yyyy") & " - " & Format(dtFYEnd, "MM/dd/yyyy"), MsgBoxStyle.Exclamation, "Validate Due Date")
            End If
        Else
            ' The unfilled mask "__/__/____" counts as blank and passes silently. Any other text
            ' that is not a date gets the same warning as an out-of-range date.
            If Not Me.qdpPaymentDueBegin.ValueOnScreen = "__/__/____" Then
                MsgBox("Please enter a date within the fiscal year: " & Format(dtFYStart, "MM/dd/yyyy") & " - " & Format(dtFYEnd, "MM/dd/yyyy"), MsgBoxStyle.Exclamation, "Validate Due Date")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules as the begin-date handler, applied to the end picker. Neither handler compares
    ''' the end date with the begin date.
    ''' </summary>
    Private Sub qdpPaymentDueEnd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpPaymentDueEnd.Validating
        Dim dtFYStart As Date = ("07/01/" & Val(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear) - 1)
        Dim dtFYEnd As Date = ("06/30/" & TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear)

        If IsDate(Me.qdpPaymentDueEnd.ValueOnScreen) Then
            If CDate(Me.qdpPaymentDueEnd.ValueOnScreen) < dtFYStart Or CDate(Me.qdpPaymentDueEnd.ValueOnScreen) > dtFYEnd Then
                MsgBox("Please enter a date within the fiscal year: " & Format(dtFYStart, "MM/dd/yyyy") & " - " & Format(dtFYEnd, "MM/dd/yyyy"), MsgBoxStyle.Exclamation, "Validate Due Date")
            End If
        Else
            If Not Me.qdpPaymentDueEnd.ValueOnScreen = "__/__/____" Then
                MsgBox("Please enter a date within the fiscal year: " & Format(dtFYStart, "MM/dd/yyyy") & " - " & Format(dtFYEnd, "MM/dd/yyyy"), MsgBoxStyle.Exclamation, "Validate Due Date")
            End If
        End If
    End Sub

#Region " Handle Resize events "
    ''' <summary>
    ''' Minimum sizes below which the size labels appear and from which the AccomodateMe amounts are
    ''' computed.
    ''' </summary>
    Public ReadOnly MinHeight As Integer = 193
    Public ReadOnly MinWidth As Integer = 935
    ''' <summary>
    ''' Carries the extra pixels of width and height the panel needs to reach its minimum size; a
    ''' zero means no change on that axis.
    ''' </summary>
    Public Event AccomodateMe(ByVal widen As Integer, ByVal heighten As Integer)

    ''' <summary>
    ''' Adds the key-up handlers when the panel gets a parent and removes them when it is detached.
    ''' Any exception from either call is swallowed.
    ''' </summary>
    Private Sub ucCreditmemos_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ParentChanged
        Try
            If Me.Parent Is Nothing Then
                RemoveHandlersForTELTANORTextBoxKeyup(Me)
            Else
                AddHandlersForTELTANORTextBoxKeyup(Me)
            End If
        Catch ex As Exception
            ' Do Nothing just a safeguard
        End Try
    End Sub

    Private Sub uc_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' qlSize1 shows when the panel is too short, and qlSize2 when it is too narrow. Each label
        ' is hidden again once its dimension reaches the minimum.
        Me.qlSize1.Visible = Me.Height < MinHeight
        Me.qlSize2.Visible = Me.Width < MinWidth
    End Sub

    Private Sub qlSize1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qlSize1.Click
        ' Requests only the missing height; for example, a Height of 150 gives heighten = 193 -
        ' 150 = 43.
        RaiseEvent AccomodateMe(0, MinHeight - Me.Height)
    End Sub

    Private Sub qlSize2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qlSize2.Click
        ' Requests only the missing width; for example, a Width of 900 gives widen = 935 - 900 =
        ' 35.
        RaiseEvent AccomodateMe(MinWidth - Me.Width, 0)
    End Sub
#End Region

End Class
