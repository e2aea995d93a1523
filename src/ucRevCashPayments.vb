' A user control that gathers search criteria for revolving cash payments: fiscal year, number
' ranges, audit ID, description, vendor fields, several date ranges and two check boxes. On Load
' it sets the date pickers' limits and blanks them, fills the fiscal year combo, adjusts the audit
' ID layout, and then restores saved criteria. Criteria live outside the control in
' _RCData.ucRevCashSearchCriteria, a SortedList. ParentChanged saves into it when the control is
' detached and reapplies it when the control is attached, so the values survive being moved
' between hosts. When the control is smaller than its minimum size, labels appear whose clicks
' raise AccomodateMe with the missing pixels.
Imports TELTANORSystem.TELTANORNetBase

Public Class ucRevCashPayments
    ''' <summary>
    ''' Set to True only at the very end of Load, after saved criteria have been applied.
    ''' </summary>
    Private _IsLoaded As Boolean = False
    ''' <summary>
    ''' Height threshold used by uc_SizeChanged to show qlSize1 and by qlSize1_Click to compute how
    ''' much height is missing.
    ''' </summary>
    Public ReadOnly MinHeight As Integer = 258
    ''' <summary>
    ''' Width threshold used by uc_SizeChanged to show qlSize2 and by qlSize2_Click to compute how
    ''' much width is missing.
    ''' </summary>
    Public ReadOnly MinWidth As Integer = 935
    ''' <summary>
    ''' Carries the extra width and height the host should add. As raised in this control, one of
    ''' the two arguments is always 0.
    ''' </summary>
    Public Event AccomodateMe(ByVal widen As Integer, ByVal heighten As Integer)

    ''' <summary>
    ''' Blanks every check box, text box and date picker right after designer setup, before Load or
    ''' ParentChanged restore any saved values.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        cmdClearSelection()

    End Sub


    ''' <summary>
    ''' Walks only the direct children in Me.Controls, so controls inside nested containers are not
    ''' reached. Each test is an exact type match, so a control of a derived type is left alone.
    ''' </summary>
    Public Sub cmdClearSelection()
        Dim ctl As Control
        For Each ctl In Me.Controls
            If ctl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORCheckBox) Then
                CType(ctl, CheckBox).Checked = False
            End If
            If ctl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORTextBox) Then
                CType(ctl, TextBox).Clear()
            End If
            If ctl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2) Then
                ' Goes through ClearDate, so the picker's Value is set to today before its display
                ' is blanked.
                Call ClearDate(CType(ctl, TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the combo's displayed text, not its SelectedValue.
    ''' </summary>
    Public ReadOnly Property CurrFY As String
        Get
            Return qcbFY.Text
        End Get
    End Property

    ''' <summary>
    ''' Hands out the text box itself, so callers read or change its Text directly. The setter
    ''' replaces only the field reference.
    ''' </summary>
    Public Property TNXLoNumber() As TextBox
        Get
            Return qtbTNXLo
        End Get

        Set(ByVal value As TextBox)
            qtbTNXLo = value
        End Set
    End Property

    Public Property TNXHiNumber() As TextBox
        Get
            Return qtbTNXHi
        End Get

        Set(ByVal value As TextBox)
            qtbTNXHi = value
        End Set
    End Property

    Public Property BatchLoNumber() As TextBox
        Get
            Return qtbBatchLo
        End Get

        Set(ByVal value As TextBox)
            qtbBatchLo = value
        End Set
    End Property

    Public Property BatchHiNumber() As TextBox
        Get
            Return qtbBatchHi
        End Get

        Set(ByVal value As TextBox)
            qtbBatchHi = value
        End Set
    End Property

    Public Property Description() As TextBox
        Get
            Return qtbDescription
        End Get

        Set(ByVal value As TextBox)
            qtbDescription = value
        End Set
    End Property

    ''' <summary>
    ''' The order matters. The date limits must be set before any saved date is assigned. The fiscal
    ''' year list must be filled before ApplySearchCriteria sets qcbFY.SelectedValue, because a
    ''' value can only be selected once it is in the list.
    ''' </summary>
    Private Sub ucRevCashPayments_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        'sets multple properties of a  date control
        Call InitializeDates()

        ' load fiscal year
        Call LoadFYCombobox(qcbFY, False, True, True)

        ' Keeps the audit ID label clear of the combo. For example, a combo at Left 100 with Width
        ' 80 ends at 180, so a label at 170 moves to 180.
        If qcbFY.Left + qcbFY.Width > qlAuditID.Left Then qlAuditID.Left = qcbFY.Left + qcbFY.Width
        ' The audit ID box then sits flush against the label's right edge.
        qtbAuditID.Left = qlAuditID.Left + qlAuditID.Width

        Call ApplySearchCriteria()

        _IsLoaded = True
    End Sub

    ''' <summary>
    ''' All eight search range pickers get the same limits. The lower limit is the same day that
    ''' ApplySearchCriteria skips when it sees the string "12/31/1899".
    ''' </summary>
    Private Sub InitializeDates()
        'sets multple properties of a  date control

        Dim minDate As Date = DateSerial(1899, 12, 31)
        Dim maxDate As Date = DateSerial(2100, 12, 31)

        'sets multple properties of a  date control
        qdpInvoiceBegin.MinDate = minDate
        qdpInvoiceEnd.MinDate = minDate
        qdpEnteredBegin.MinDate = minDate
        qdpEnteredEnd.MinDate = minDate
        qdpPaidBegin.MinDate = minDate
        qdpPaidEnd.MinDate = minDate
        qdpAuditDateBegin.MinDate = minDate
        qdpAuditDateEnd.MinDate = minDate

        qdpInvoiceBegin.MaxDate = maxDate
        qdpInvoiceEnd.MaxDate = maxDate
        qdpEnteredBegin.MaxDate = maxDate
        qdpEnteredEnd.MaxDate = maxDate
        qdpPaidBegin.MaxDate = maxDate
        qdpPaidEnd.MaxDate = maxDate
        qdpAuditDateBegin.MaxDate = maxDate
        qdpAuditDateEnd.MaxDate = maxDate


        ' Each range picker starts blank, so an unrestored criterion reads as no date.
        Call ClearDate(qdpInvoiceBegin)
        Call ClearDate(qdpInvoiceEnd)
        Call ClearDate(qdpEnteredBegin)
        Call ClearDate(qdpEnteredEnd)
        Call ClearDate(qdpPaidBegin)
        Call ClearDate(qdpPaidEnd)
        Call ClearDate(qdpAuditDateBegin)
        Call ClearDate(qdpAuditDateEnd)

        ' The payment due pickers are blanked with their own ClearDate only. They get no Min/Max
        ' here and no Value of today.
        qdpPaymentDueBegin.ClearDate()
        qdpPaymentDueEnd.ClearDate()
        ' One permission flag switches both payment due pickers on or off, setting Enabled and
        ' Editable together.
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

    End Sub

    'allows only numbers to be entered into text fields
    Private Sub NumberKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles qtbTNXLo.KeyPress, qtbTNXHi.KeyPress, qtbBatchLo.KeyPress, qtbBatchHi.KeyPress
        ' A single digit passes IsNumeric. Backspace is let through explicitly, and any other
        ' typed key is marked handled so it never reaches the box.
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
    ''' Each range picker's DropDown is forwarded to DateDropDown with that picker.
    ''' </summary>
    Private Sub qdpAuditDateBegin_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles qdpAuditDateBegin.DropDown
        Call DateDropDown(qdpAuditDateBegin)
    End Sub
    Private Sub qdpAuditDateBegin_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpAuditDateBegin.Validating

    End Sub
    Private Sub qdpAuditDateEnd_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles qdpAuditDateEnd.DropDown
        Call DateDropDown(qdpAuditDateEnd)
    End Sub
    Private Sub qdpAuditDateEnd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpAuditDateEnd.Validating

    End Sub


    Private Sub qdpEnteredBegin_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles qdpEnteredBegin.DropDown
        Call DateDropDown(qdpEnteredBegin)
    End Sub
    Private Sub qdpEnteredBegin_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpEnteredBegin.Validating

    End Sub
    Private Sub qdpEnteredEnd_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles qdpEnteredEnd.DropDown
        Call DateDropDown(qdpEnteredEnd)
    End Sub
    Private Sub qdpEnteredEnd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpEnteredEnd.Validating

    End Sub

    Private Sub qdpInvoiceBegin_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles qdpInvoiceBegin.DropDown
        Call DateDropDown(qdpInvoiceBegin)
    End Sub
    Private Sub qdpInvoiceBegin_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpInvoiceBegin.Validating

    End Sub
    Private Sub qdpInvoiceEnd_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles qdpInvoiceEnd.DropDown
        Call DateDropDown(qdpInvoiceEnd)
    End Sub
    Private Sub qdpInvoiceEnd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpInvoiceEnd.Validating

    End Sub

    Private Sub qdpPaidBegin_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles qdpPaidBegin.DropDown
        Call DateDropDown(qdpPaidBegin)
    End Sub
    Private Sub qdpPaidBegin_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpPaidBegin.Validating

    End Sub

    Private Sub qdpPaidEnd_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles qdpPaidEnd.DropDown
        Call DateDropDown(qdpPaidEnd)
    End Sub
    Private Sub qdpPaidEnd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpPaidEnd.Validating

    End Sub

    Private Sub DateDropDown(ByVal qdp As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
    End Sub

    ''' <summary>
    ''' Moves Value to today, which lies inside the limits set in InitializeDates, and then blanks
    ''' the picker with its own ClearDate.
    ''' </summary>
    Private Sub ClearDate(ByVal qdp As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2)
        qdp.Value = Today()
        qdp.ClearDate()
    End Sub

    Private Sub ucRevCashPayments_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        ' Key-up handlers are added while the control has a parent and removed when it is
        ' detached. Any exception is swallowed so the save or apply below still runs.
        Try
            If Me.Parent Is Nothing Then
                Call RemoveHandlersForTELTANORTextBoxKeyup(Me)
            Else
                Call AddHandlersForTELTANORTextBoxKeyup(Me)
            End If
        Catch ex As Exception
        End Try

        ' A Parent of Nothing means the control is being detached, so its current criteria are
        ' stored. Otherwise the stored criteria are loaded back.
        If Me.Parent Is Nothing Then
            Call SaveSearchCriteria()
        Else
            Call ApplySearchCriteria()
        End If
    End Sub

    '52515 save and take search criteria to some higher level.
    Private Sub ApplySearchCriteria()
        ' Does nothing when nothing has been saved yet. Each key is optional, and a missing key
        ' leaves that field as it is.
        If _RCData.ucRevCashSearchCriteria IsNot Nothing Then
            Dim info As SortedList = _RCData.ucRevCashSearchCriteria
            ' SaveSearchCriteria stores qcbFY.Text, and here it is assigned as SelectedValue, and
            ' only when it is numeric. So the year is restored only when the shown text matches a
            ' list value.
            If info.ContainsKey("qcbFY") AndAlso IsNumeric(info("qcbFY")) Then qcbFY.SelectedValue = info("qcbFY")
            If info.ContainsKey("qtbTNXLo") Then qtbTNXLo.Text = info("qtbTNXLo")
            If info.ContainsKey("qtbTNXHi") Then qtbTNXHi.Text = info("qtbTNXHi")
            If info.ContainsKey("qtbVendorLo") Then qtbVendorLo.Text = info("qtbVendorLo")
            If info.ContainsKey("qtbVendorHi") Then qtbVendorHi.Text = info("qtbVendorHi")
            If info.ContainsKey("qtbBatchLo") Then qtbBatchLo.Text = info("qtbBatchLo")
            If info.ContainsKey("qtbBatchHi") Then qtbBatchHi.Text = info("qtbBatchHi")
            If info.ContainsKey("qtbAuditID") Then qtbAuditID.Text = info("qtbAuditID")
            If info.ContainsKey("qtbDescription") Then qtbDescription.Text = info("qtbDescription")
            If info.ContainsKey("qtbVendorName") Then qtbVendorName.Text = info("qtbVendorName")

            ' An empty string or "12/31/1899" means the picker was blank when saved, so it stays
            ' cleared. For example, a saved "" leaves qdpInvoiceBegin blank.
            If info.ContainsKey("qdpInvoiceBegin") AndAlso info("qdpInvoiceBegin").ToString <> "" AndAlso info("qdpInvoiceBegin").ToString <> "12/31/1899" Then qdpInvoiceBegin.Value = info("qdpInvoiceBegin")
            If info.ContainsKey("qdpInvoiceEnd") AndAlso info("qdpInvoiceEnd").ToString <> "" AndAlso info("qdpInvoiceEnd").ToString <> "12/31/1899" Then qdpInvoiceEnd.Value = info("qdpInvoiceEnd")
            If info.ContainsKey("qdpEnteredBegin") AndAlso info("qdpEnteredBegin").ToString <> "" AndAlso info("qdpEnteredBegin").ToString <> "12/31/1899" Then qdpEnteredBegin.Value = info("qdpEnteredBegin")
            If info.ContainsKey("qdpEnteredEnd") AndAlso info("qdpEnteredEnd").ToString <> "" AndAlso info("qdpEnteredEnd").ToString <> "12/31/1899" Then qdpEnteredEnd.Value = info("qdpEnteredEnd")
            If info.ContainsKey("qdpPaidBegin") AndAlso info("qdpPaidBegin").ToString <> "" AndAlso info("qdpPaidBegin").ToString <> "12/31/1899" Then qdpPaidBegin.Value = info("qdpPaidBegin")
            If info.ContainsKey("qdpPaidEnd") AndAlso info("qdpPaidEnd").ToString <> "" AndAlso info("qdpPaidEnd").ToString <> "12/31/1899" Then qdpPaidEnd.Value = info("qdpPaidEnd")
            If info.ContainsKey("qdpAuditDateBegin") AndAlso info("qdpAuditDateBegin").ToString <> "" AndAlso info("qdpAuditDateBegin").ToString <> "12/31/1899" Then qdpAuditDateBegin.Value = info("qdpAuditDateBegin")
            If info.ContainsKey("qdpAuditDateEnd") AndAlso info("qdpAuditDateEnd").ToString <> "" AndAlso info("qdpAuditDateEnd").ToString <> "12/31/1899" Then qdpAuditDateEnd.Value = info("qdpAuditDateEnd")

            ' Matches the "True"/"False" strings written by SaveSearchCriteria. Anything other
            ' than "True", including a missing key, unchecks the box.
            If info.ContainsKey("qcbUnPaidOnlyFlag") Then
                If info("qcbUnPaidOnlyFlag") = "True" Then
                    qcbUnPaidOnlyFlag.CheckState = CheckState.Checked
                Else
                    qcbUnPaidOnlyFlag.CheckState = CheckState.Unchecked
                End If
            Else
                qcbUnPaidOnlyFlag.CheckState = CheckState.Unchecked
            End If
            If info.ContainsKey("qcbTransType") Then
                If info("qcbTransType") = "True" Then
                    qcbTransType.CheckState = CheckState.Checked
                Else
                    qcbTransType.CheckState = CheckState.Unchecked
                End If
            Else
                qcbTransType.CheckState = CheckState.Unchecked
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates the shared list on first use. It is also called from ParentChanged whenever the
    ''' control loses its parent.
    ''' </summary>
    Friend Sub SaveSearchCriteria()
        If _RCData.ucRevCashSearchCriteria Is Nothing Then
            _RCData.ucRevCashSearchCriteria = New SortedList()
        End If
        With _RCData.ucRevCashSearchCriteria
            ' Clear must come first because SortedList.Add throws on a key that already exists,
            ' and the list is reused across saves.
            .Clear()
            .Add("qcbFY", qcbFY.Text)
            .Add("qtbTNXLo", qtbTNXLo.Text)
            .Add("qtbTNXHi", qtbTNXHi.Text)
            .Add("qtbVendorLo", qtbVendorLo.Text)
            .Add("qtbVendorHi", qtbVendorHi.Text)
            .Add("qtbBatchLo", qtbBatchLo.Text)
            .Add("qtbBatchHi", qtbBatchHi.Text)
            .Add("qtbAuditID", qtbAuditID.Text)
            .Add("qtbDescription", qtbDescription.Text)
            .Add("qtbVendorName", qtbVendorName.Text)
            ' Dates are stored as strings made by FormatTELTANORDateString from the on-screen
            ' date. ApplySearchCriteria treats "" or "12/31/1899" as blank.
            .Add("qdpInvoiceBegin", FormatTELTANORDateString(qdpInvoiceBegin.DateOnScreen))
            .Add("qdpInvoiceEnd", FormatTELTANORDateString(qdpInvoiceEnd.DateOnScreen))
            .Add("qdpEnteredBegin", FormatTELTANORDateString(qdpEnteredBegin.DateOnScreen))
            .Add("qdpEnteredEnd", FormatTELTANORDateString(qdpEnteredEnd.DateOnScreen))
            .Add("qdpPaidBegin", FormatTELTANORDateString(qdpPaidBegin.DateOnScreen))
            .Add("qdpPaidEnd", FormatTELTANORDateString(qdpPaidEnd.DateOnScreen))
            .Add("qdpAuditDateBegin", FormatTELTANORDateString(qdpAuditDateBegin.DateOnScreen))
            .Add("qdpAuditDateEnd", FormatTELTANORDateString(qdpAuditDateEnd.DateOnScreen))
            ' Stored as Boolean.ToString, giving "True" or "False", which is what
            ' ApplySearchCriteria compares against.
            .Add("qcbUnPaidOnlyFlag", (qcbUnPaidOnlyFlag.CheckState = CheckState.Checked).ToString)
            .Add("qcbTransType", (qcbTransType.CheckState = CheckState.Checked).ToString)
        End With
    End Sub

    ''' <summary>
    ''' With unpaid only checked, the paid date range is disabled. Unchecking enables it again.
    ''' </summary>
    Private Sub qcbUnPaidOnlyFlag_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbUnPaidOnlyFlag.CheckStateChanged
        If qcbUnPaidOnlyFlag.CheckState = CheckState.Checked Then
            qdpPaidBegin.Enabled = False
            qdpPaidEnd.Enabled = False
        Else
            qdpPaidBegin.Enabled = True
            qdpPaidEnd.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Exposes the picker itself, so the host reads the due date range straight from the control.
    ''' </summary>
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
        ' For a UserYear of N, the fiscal year runs from 07/01/(N-1) to 06/30/N. Val turns the
        ' year into a number so one can be subtracted, and the string is then converted to a Date.
        Dim firstDay As Date = "07/01/" & Val(TELTANORClass.UserYear) - 1
        Dim lastDay As Date = "06/30/" & TELTANORClass.UserYear
        ' A blank date is accepted. An out-of-range date only shows a message, and e.Cancel is
        ' never set, so focus can still leave the picker.
        If isZeroDate(qdpPaymentDueBegin.DateOnScreen) Then
        ElseIf qdpPaymentDueBegin.DateOnScreen < firstDay OrElse _
        qdpPaymentDueBegin.DateOnScreen > lastDay Then
            MsgBox("Please enter a date within the fiscal year: " & Format(firstDay, "MM/dd/yyyy") & " - " & Format(lastDay, "MM/dd/yyyy"), MsgBoxStyle.Exclamation, "Validate Due Date")
        End If
    End Sub

    Private Sub qdpPaymentDueEnd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qdpPaymentDueEnd.Validating
        Dim firstDay As Date = "07/01/" & Val(TELTANORClass.UserYear) - 1
        Dim lastDay As Date = "06/30/" & TELTANORClass.UserYear
        ' Checks the on-screen text. Text that parses as a date is range-checked. Text that is
        ' neither a date nor the empty mask "__/__/____" warns unless DateOnScreen is a zero date.
        If IsDate(qdpPaymentDueEnd.ValueOnScreen) Then
            If CDate(qdpPaymentDueEnd.ValueOnScreen) < firstDay Or _
                CDate(qdpPaymentDueEnd.ValueOnScreen) > lastDay Then
                MsgBox("Please enter a date within the fiscal year: " & Format(firstDay, "MM/dd/yyyy") & " - " & Format(lastDay, "MM/dd/yyyy"), MsgBoxStyle.Exclamation, "Validate Due Date")
            End If
        ElseIf qdpPaymentDueEnd.ValueOnScreen <> "__/__/____" Then
            If Not isZeroDate(qdpPaymentDueEnd.DateOnScreen) Then
                MsgBox("Please enter a date within the fiscal year: " & Format(firstDay, "MM/dd/yyyy") & " - " & Format(lastDay, "MM/dd/yyyy"), MsgBoxStyle.Exclamation, "Validate Due Date")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each label is visible only while its dimension is below its minimum, and it hides again once
    ''' the control is large enough.
    ''' </summary>
    Private Sub uc_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        qlSize1.Visible = Me.Height < MinHeight
        qlSize2.Visible = Me.Width < MinWidth
    End Sub

    Private Sub qlSize1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles qlSize1.Click
        ' Asks for the missing height only. For example, Height 200 raises AccomodateMe(0, 58).
        RaiseEvent AccomodateMe(0, MinHeight - Me.Height)
    End Sub

    Private Sub qlSize2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles qlSize2.Click
        ' Asks for the missing width only. For example, Width 900 raises AccomodateMe(35, 0).
        RaiseEvent AccomodateMe(MinWidth - Me.Width, 0)
    End Sub
End Class
